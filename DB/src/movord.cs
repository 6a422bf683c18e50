/*
 * Maps one row of the movord table, an order line keyed by codditt, mo_tipork, mo_anno, mo_serie,
 * mo_numord and mo_riga, to a mutable object and back. Reads go through GetByReaderRow, which
 * starts from the constructor defaults, overwrites each non-NULL column and then marks the object
 * as not new. Writes go through AddParameters, which the INSERT and UPDATE builders share after
 * Verifica has checked string lengths. Save picks INSERT or UPDATE from IsNew, which the
 * constructor sets true and the reader sets false. Static helpers run whole-table, key and
 * order-level queries against the default or an alternative database and return typed collections
 * or DataTables.
 */
using System;
using System.Data.Sql;
using System.Globalization;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	///<summary>
	///Rappresenta il record della tabella <b>movord</b>.
	///</summary>
	public class movord : EntityGeneric
	{
	
		#region Campi

		/// <summary>
		/// Backing fields for the table columns, one per column, all nullable so that C# null can
		/// stand for SQL NULL. AddParameters turns each null into DBNull.Value. GetByReaderRow
		/// never writes null into them: a NULL column simply leaves the constructor default in
		/// place. The first six form the key used in the WHERE clauses of UPDATE, DELETE and
		/// GetByPk. String fields carry no length limit of their own; the limits live in Verifica
		/// and GetLength, which must be kept in step by hand.
		/// </summary>
		private string _codditt;
		private string _mo_tipork;
		private short? _mo_anno;
		private string _mo_serie;
		private int? _mo_numord;
		private int? _mo_riga;
		private string _mo_codart;
		private DateTime? _mo_datcons;
		private short? _mo_magaz;
		private decimal? _mo_magaz2;
		private string _mo_unmis;
		private string _mo_descr;
		private decimal? _mo_colli;
		private decimal? _mo_coleva;
		private decimal? _mo_quant;
		private decimal? _mo_quaeva;
		private string _mo_flevas;
		private decimal? _mo_colpre;
		private decimal? _mo_quapre;
		private string _mo_flevapre;
		private decimal? _mo_prezzo;
		private decimal? _mo_scont1;
		private decimal? _mo_scont2;
		private decimal? _mo_scont3;
		private decimal? _mo_provv;
		private short? _mo_codiva;
		private decimal? _mo_preziva;
		private decimal? _mo_prezvalc;
		private int? _mo_commen;
		/// <summary>
		/// _mo_note is the one field that AddParameters sends as SqlDbType.Text, and it has no
		/// entry in Verifica or GetLength, so GetLength returns -1 for it.
		/// </summary>
		private string _mo_note;
		private short? _mo_controp;
		private string _mo_stasino;
		private decimal? _mo_provv2;
		private string _mo_tiporkor;
		private short? _mo_annoor;
		private string _mo_serieor;
		private int? _mo_numordor;
		private int? _mo_rigaor;
		private decimal? _mo_prelist;
		private string _mo_codcfam;
		private int? _mo_commeca;
		private string _mo_subcommeca;
		private decimal? _mo_valore;
		private decimal? _mo_contocontr;
		private int? _mo_codcena;
		private string _mo_desint;
		private short? _mo_codvuo;
		private decimal? _mo_vprovv;
		private decimal? _mo_vprovv2;
		private string _mo_ump;
		private string _mo_confermato;
		private int? _mo_lotto;
		private string _mo_rilasciato;
		private string _mo_aperto;
		private string _mo_ricimp;
		private DateTime? _mo_datconsor;
		private int? _mo_codclie;
		private decimal? _mo_misura1;
		private decimal? _mo_misura2;
		private decimal? _mo_misura3;
		private DateTime? _mo_ultagg;
		private decimal? _mo_perqta;
		private string _mo_flkit;
		private int? _mo_ktriga;
		private decimal? _mo_prezivav;
		private decimal? _mo_valorev;
		private decimal? _mo_valoremm;
		private decimal? _mo_scont4;
		private decimal? _mo_scont5;
		private decimal? _mo_scont6;
		private string _mo_oatipo;
		private short? _mo_oaanno;
		private string _mo_oaserie;
		private int? _mo_oanum;
		private int? _mo_oariga;
		private decimal? _mo_oaqtadis;
		private decimal? _mo_oacoldis;
		private decimal? _mo_oavaldis;
		private string _mo_oasalcon;
		private string _mo_flelab;
		private string _mo_flcom;
		private string _mo_flprznet;
		private string _mo_flforf;
		private string _mo_matric;
		private short? _mo_verdb;
		private string _mo_umprz;
		private decimal? _mo_qtap;
		private decimal? _mo_qtapeva;
		private decimal? _mo_qtappre;
		private decimal? _mo_przp;
		private decimal? _mo_przpval;
		private decimal? _mo_przpiva;
		private decimal? _mo_oaqtapdis;
		private short? _mo_fase;
		private short? _mo_codlavo;
		private int? _mo_pmtaskid;
		private string _mo_pmsalcon;
		private decimal? _mo_pmqtadis;
		private decimal? _mo_pmvaldis;
		private string _mo_oqtipo;
		private short? _mo_oqanno;
		private string _mo_oqserie;
		private int? _mo_oqnum;
		private int? _mo_oqriga;
		private string _mo_oqsalcon;
		private string _mo_ubicaz;
		private string _mo_codpf;
		private DateTime? _mo_dtvaldb;
		private int? _mo_oqvers;
		private short? _mo_codtpro;
		private string _mo_autoriz;
		private DateTime? _mo_datini;
		private DateTime? _mo_datfin;
		private string _mo_tctaglia;
		private short? _mo_tcindtagl;
		/// <summary>
		/// _IsNew is not a column. AddParameters skips it, and it only steers Save and
		/// GetSaveCommand between INSERT and UPDATE. The constructor sets it to true, and
		/// GetByReaderRow sets it to false on every object it builds; nothing else in the class
		/// changes it.
		/// </summary>
		private bool _IsNew;
		
		#endregion

		#region Proprieta'

		///<summary>
		///Indica il codice dittta.<br/>
    ///Lunghezza massima campo: <b>12</b>.
		///</summary>
		public string codditt
		{
			// codditt is the first of the six key columns. The constructor leaves it null, so
			// unless a caller sets it the @codditt parameter carries DBNull. Verifica rejects
			// values longer than 12 characters.
			get { return _codditt; }
			set { _codditt = value; }
		}

		///<summary>
		///Indica il tipo doc.ordine.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_tipork
		{
			// Second key column, at most one character. Together with mo_anno, mo_serie and
			// mo_numord it names a whole order, and that four-column group plus codditt is the
			// filter used by GetCollectionByPkOrdine, GetRighe and the GetDistinct helpers.
			get { return _mo_tipork; }
			set { _mo_tipork = value; }
		}

		///<summary>
		///Indica l'anno.
		///</summary>
		public short? mo_anno
		{
			// AddParameters and GetDeleteCommand send mo_anno as SmallInt, while the order-level
			// queries near the end of the class declare @mo_anno as Int. Any short value fits
			// both.
			get { return _mo_anno; }
			set { _mo_anno = value; }
		}

		///<summary>
		///Indica la serie.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_serie
		{
			// Fourth key column, one character at most. Like the other key fields it stays null
			// until set.
			get { return _mo_serie; }
			set { _mo_serie = value; }
		}

		///<summary>
		///Indica il num.doc.ordine.
		///</summary>
		public int? mo_numord
		{
			// Order number key, sent as Int everywhere it appears as a parameter. The constructor
			// leaves it null.
			get { return _mo_numord; }
			set { _mo_numord = value; }
		}

		///<summary>
		///Indica il n.riga ordine.
		///</summary>
		public int? mo_riga
		{
			// Row number, the last key column. GetCollectionByPkOrdine leaves it out of its
			// filter, which is how that method returns every row of one order instead of a single
			// row.
			get { return _mo_riga; }
			set { _mo_riga = value; }
		}

		///<summary>
		///Indica il codice articolo.<br/>
    ///Lunghezza massima campo: <b>18</b>.
		///</summary>
		public string mo_codart
		{
			// The constructor puts a single space here rather than null, so a new object inserted
			// without an article code stores a one-character blank. That blank passes Verifica's
			// 18-character limit.
			get { return _mo_codart; }
			set { _mo_codart = value; }
		}

		///<summary>
		///Indica la data consegna.
		///</summary>
		public DateTime? mo_datcons
		{
			// Starts at the 1900 default from the constructor rather than null. NN_mo_datcons and
			// mo_datcons_Str both read this same field.
			get { return _mo_datcons; }
			set { _mo_datcons = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_datcons_Str
    {
			// Text view of mo_datcons: the getter formats the field through
			// TnetConvert.ToDataString and the setter stores whatever TnetConvert.ToDatetimeOrNull
			// returns. Both views share one backing field, so a change through either is seen by
			// the other. This property is not a column; GetByReaderRow and AddParameters ignore
			// it, and its name appears in ColumnsFix.
			get { return TnetConvert.ToDataString(_mo_datcons); }
			set { _mo_datcons = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica il magazzino1.
		///</summary>
		public short? mo_magaz
		{
			get { return _mo_magaz; }
			set { _mo_magaz = value; }
		}

		///<summary>
		///Indica il magazzino di giacenza per unita'/logistiche.
		///</summary>
		public decimal? mo_magaz2
		{
			// Held as decimal, unlike mo_magaz which is a short. AddParameters sends it as Float
			// and GetByReaderRow reads it with Convert.ToDecimal.
			get { return _mo_magaz2; }
			set { _mo_magaz2 = value; }
		}

		///<summary>
		///Indica l'unita' di misura.<br/>
    ///Lunghezza massima campo: <b>3</b>.
		///</summary>
		public string mo_unmis
		{
			// One of the string fields the constructor leaves null, so an object that never
			// receives a value inserts NULL here. Verifica caps it at 3 characters.
			get { return _mo_unmis; }
			set { _mo_unmis = value; }
		}

		///<summary>
		///Indica la descrizione.<br/>
    ///Lunghezza massima campo: <b>40</b>.
		///</summary>
		public string mo_descr
		{
			// Left null by the constructor. Verifica caps it at 40 characters, the same limit as
			// mo_desint.
			get { return _mo_descr; }
			set { _mo_descr = value; }
		}

		///<summary>
		///Indica il n.colli.
		///</summary>
		public decimal? mo_colli
		{
			get { return _mo_colli; }
			set { _mo_colli = value; }
		}

		///<summary>
		///Indica i colli evasi.
		///</summary>
		public decimal? mo_coleva
		{
			get { return _mo_coleva; }
			set { _mo_coleva = value; }
		}

		///<summary>
		///Indica la quantita'.
		///</summary>
		public decimal? mo_quant
		{
			// Starts at 0. AddParameters sends it as Float, and NN_mo_quant gives 0 when it is
			// null.
			get { return _mo_quant; }
			set { _mo_quant = value; }
		}

		///<summary>
		///Indica la quantita' evasa.
		///</summary>
		public decimal? mo_quaeva
		{
			get { return _mo_quaeva; }
			set { _mo_quaeva = value; }
		}

		///<summary>
		///Indica un flag di stato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flevas
		{
			// Starts at "C". Verifica allows at most one character.
			get { return _mo_flevas; }
			set { _mo_flevas = value; }
		}

		///<summary>
		///Indica i colli in preparazione.
		///</summary>
		public decimal? mo_colpre
		{
			get { return _mo_colpre; }
			set { _mo_colpre = value; }
		}

		///<summary>
		///Indica le quantita' impegnate.
		///</summary>
		public decimal? mo_quapre
		{
			get { return _mo_quapre; }
			set { _mo_quapre = value; }
		}

		///<summary>
		///Indica la quantita' liberata.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flevapre
		{
			// A one-character string that starts at "C", the same default as mo_flevas.
			get { return _mo_flevapre; }
			set { _mo_flevapre = value; }
		}

		///<summary>
		///Indica il prezzo unitario netto.
		///</summary>
		public decimal? mo_prezzo
		{
			// Sent as Decimal rather than Float, like the other price and monetary fields.
			get { return _mo_prezzo; }
			set { _mo_prezzo = value; }
		}

		///<summary>
		///Indica lo sconto1.
		///</summary>
		public decimal? mo_scont1
		{
			get { return _mo_scont1; }
			set { _mo_scont1 = value; }
		}

		///<summary>
		///Indica lo sconto2.
		///</summary>
		public decimal? mo_scont2
		{
			get { return _mo_scont2; }
			set { _mo_scont2 = value; }
		}

		///<summary>
		///Indica lo sconto3.
		///</summary>
		public decimal? mo_scont3
		{
			get { return _mo_scont3; }
			set { _mo_scont3 = value; }
		}

		///<summary>
		///Indica la provvigione.
		///</summary>
		public decimal? mo_provv
		{
			get { return _mo_provv; }
			set { _mo_provv = value; }
		}

		///<summary>
		///Indica il cod.iva.
		///</summary>
		public short? mo_codiva
		{
			get { return _mo_codiva; }
			set { _mo_codiva = value; }
		}

		///<summary>
		///Indica il prezzo iva inclusa.
		///</summary>
		public decimal? mo_preziva
		{
			get { return _mo_preziva; }
			set { _mo_preziva = value; }
		}

		///<summary>
		///Indica il prezzo in valuta originale.
		///</summary>
		public decimal? mo_prezvalc
		{
			get { return _mo_prezvalc; }
			set { _mo_prezvalc = value; }
		}

		///<summary>
		///Indica il commento.
		///</summary>
		public int? mo_commen
		{
			get { return _mo_commen; }
			set { _mo_commen = value; }
		}

		///<summary>
		///Indica le note.
		///</summary>
		public string mo_note
		{
			// The only parameter sent as SqlDbType.Text. GetLength has no entry for it and returns
			// -1.
			get { return _mo_note; }
			set { _mo_note = value; }
		}

		///<summary>
		///Indica il controllo packing list.
		///</summary>
		public short? mo_controp
		{
			get { return _mo_controp; }
			set { _mo_controp = value; }
		}

		///<summary>
		///Indica la stampa sul trasferimento. S=Stampa, N=Non stampare.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_stasino
		{
			get { return _mo_stasino; }
			set { _mo_stasino = value; }
		}

		///<summary>
		///Indica la provvigione 2.
		///</summary>
		public decimal? mo_provv2
		{
			get { return _mo_provv2; }
			set { _mo_provv2 = value; }
		}

		///<summary>
		///Indica il tipo ordine originale.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_tiporkor
		{
			// mo_tiporkor, mo_annoor, mo_serieor, mo_numordor and mo_rigaor repeat the shape of
			// the order key plus row for a second document. The constructor leaves the two string
			// parts null and starts the three numbers at 0.
			get { return _mo_tiporkor; }
			set { _mo_tiporkor = value; }
		}

		///<summary>
		///Indica anno documento originale.
		///</summary>
		public short? mo_annoor
		{
			get { return _mo_annoor; }
			set { _mo_annoor = value; }
		}

		///<summary>
		///Indica la serie documento originale.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_serieor
		{
			get { return _mo_serieor; }
			set { _mo_serieor = value; }
		}

		///<summary>
		///Indica il documento originale n.
		///</summary>
		public int? mo_numordor
		{
			get { return _mo_numordor; }
			set { _mo_numordor = value; }
		}

		///<summary>
		///Indica la riga documento originale.
		///</summary>
		public int? mo_rigaor
		{
			get { return _mo_rigaor; }
			set { _mo_rigaor = value; }
		}

		///<summary>
		///Indica il prezzo di listino.
		///</summary>
		public decimal? mo_prelist
		{
			get { return _mo_prelist; }
			set { _mo_prelist = value; }
		}

		///<summary>
		///Indica il codice della classe contabile.<br/>
    ///Lunghezza massima campo: <b>4</b>.
		///</summary>
		public string mo_codcfam
		{
			get { return _mo_codcfam; }
			set { _mo_codcfam = value; }
		}

		///<summary>
		///Indica il codice della commessa.
		///</summary>
		public int? mo_commeca
		{
			// Starts at 0, which is exactly the value GetDistinctCommesse leaves out of its
			// result.
			get { return _mo_commeca; }
			set { _mo_commeca = value; }
		}

		///<summary>
		///Indica il codice della sottocommessa.<br/>
    ///Lunghezza massima campo: <b>2</b>.
		///</summary>
		public string mo_subcommeca
		{
			get { return _mo_subcommeca; }
			set { _mo_subcommeca = value; }
		}

		///<summary>
		///Indica il prezzo originale ex. (per attivita' tecniche).
		///</summary>
		public decimal? mo_valore
		{
			get { return _mo_valore; }
			set { _mo_valore = value; }
		}

		///<summary>
		///Indica n. conto contropartita.
		///</summary>
		public decimal? mo_contocontr
		{
			get { return _mo_contocontr; }
			set { _mo_contocontr = value; }
		}

		///<summary>
		///Indica il codice di contabilita' analitica.
		///</summary>
		public int? mo_codcena
		{
			// Starts at 0, which GetDistinctCentri leaves out of its result.
			get { return _mo_codcena; }
			set { _mo_codcena = value; }
		}

		///<summary>
		///Indica la descrizione prodotto per le linee cartellino.<br/>
    ///Lunghezza massima campo: <b>40</b>.
		///</summary>
		public string mo_desint
		{
			get { return _mo_desint; }
			set { _mo_desint = value; }
		}

		///<summary>
		///Indica V.unità operativa.
		///</summary>
		public short? mo_codvuo
		{
			get { return _mo_codvuo; }
			set { _mo_codvuo = value; }
		}

		///<summary>
		///Indica la provvigione in valore.
		///</summary>
		public decimal? mo_vprovv
		{
			get { return _mo_vprovv; }
			set { _mo_vprovv = value; }
		}

		///<summary>
		///Indica la provvigione2 in valore.
		///</summary>
		public decimal? mo_vprovv2
		{
			get { return _mo_vprovv2; }
			set { _mo_vprovv2 = value; }
		}

		///<summary>
		///Indica l''unità di misura del prezzo.<br/>
    ///Lunghezza massima campo: <b>3</b>.
		///</summary>
		public string mo_ump
		{
			get { return _mo_ump; }
			set { _mo_ump = value; }
		}

		///<summary>
		///Indica la conferma dell''articolo: S= Cenfermato N=Non confermato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_confermato
		{
			get { return _mo_confermato; }
			set { _mo_confermato = value; }
		}

		///<summary>
		///Indica il numero del lotto daprodurre in lavorazione.
		///</summary>
		public int? mo_lotto
		{
			get { return _mo_lotto; }
			set { _mo_lotto = value; }
		}

		///<summary>
		///Indica Lo stato della riga rilasciato: S=stampato N=Non stampato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_rilasciato
		{
			get { return _mo_rilasciato; }
			set { _mo_rilasciato = value; }
		}

		///<summary>
		///Indica Lo stato della riga aperto: S=Aperto N=Chiuso.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_aperto
		{
			get { return _mo_aperto; }
			set { _mo_aperto = value; }
		}

		///<summary>
		///Indica Stato della riga ricimp: S=Impegnata N=Non impegnata.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_ricimp
		{
			get { return _mo_ricimp; }
			set { _mo_ricimp = value; }
		}

		///<summary>
		///Indica la data di consegna originale.
		///</summary>
		public DateTime? mo_datconsor
		{
			get { return _mo_datconsor; }
			set { _mo_datconsor = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_datconsor_Str
    {
			// Same TnetConvert round trip as mo_datcons_Str, over mo_datconsor.
			get { return TnetConvert.ToDataString(_mo_datconsor); }
			set { _mo_datconsor = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica il codice cliente.
		///</summary>
		public int? mo_codclie
		{
			get { return _mo_codclie; }
			set { _mo_codclie = value; }
		}

		///<summary>
		///Indica il valore della 1^ misura.
		///</summary>
		public decimal? mo_misura1
		{
			get { return _mo_misura1; }
			set { _mo_misura1 = value; }
		}

		///<summary>
		///Indica il valore della 2^ misura.
		///</summary>
		public decimal? mo_misura2
		{
			get { return _mo_misura2; }
			set { _mo_misura2 = value; }
		}

		///<summary>
		///Indica il valore della 3^ misura.
		///</summary>
		public decimal? mo_misura3
		{
			get { return _mo_misura3; }
			set { _mo_misura3 = value; }
		}

		///<summary>
		///Indica la data ultimo aggiornamento.
		///</summary>
		public DateTime? mo_ultagg
		{
			// Insert and Update do not stamp this field. It holds whatever the caller or the
			// reader put there, starting from the constructor's 1900 value.
			get { return _mo_ultagg; }
			set { _mo_ultagg = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_ultagg_Str
    {
			get { return TnetConvert.ToDataString(_mo_ultagg); }
			set { _mo_ultagg = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica la percentuale articolo in caso di KIT.
		///</summary>
		public decimal? mo_perqta
		{
			// The only numeric field whose constructor default is 1 rather than 0; it is set
			// through the local defaultOne. AddParameters sends it as Float.
			get { return _mo_perqta; }
			set { _mo_perqta = value; }
		}

		///<summary>
		///Indica un indicatore di KIT: S= Padre E=Figlio N=Non appartenente ad un KIT.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flkit
		{
			// Starts as a single space. Verifica caps it at one character.
			get { return _mo_flkit; }
			set { _mo_flkit = value; }
		}

		///<summary>
		///Indica il trigger di lancio.
		///</summary>
		public int? mo_ktriga
		{
			get { return _mo_ktriga; }
			set { _mo_ktriga = value; }
		}

		///<summary>
		///Indica Il prezzo in valuta + Iva.
		///</summary>
		public decimal? mo_prezivav
		{
			get { return _mo_prezivav; }
			set { _mo_prezivav = value; }
		}

		///<summary>
		///Indica Il totale riga in valuta.
		///</summary>
		public decimal? mo_valorev
		{
			get { return _mo_valorev; }
			set { _mo_valorev = value; }
		}

		///<summary>
		///Indica Il totale riga in lire.
		///</summary>
		public decimal? mo_valoremm
		{
			get { return _mo_valoremm; }
			set { _mo_valoremm = value; }
		}

		///<summary>
		///Indica lo sconto 4.
		///</summary>
		public decimal? mo_scont4
		{
			get { return _mo_scont4; }
			set { _mo_scont4 = value; }
		}

		///<summary>
		///Indica lo sconto 5.
		///</summary>
		public decimal? mo_scont5
		{
			get { return _mo_scont5; }
			set { _mo_scont5 = value; }
		}

		///<summary>
		///Indica lo sconto 6.
		///</summary>
		public decimal? mo_scont6
		{
			get { return _mo_scont6; }
			set { _mo_scont6 = value; }
		}

		///<summary>
		///Indica documento di origine di VMI. NormL0 Origine da CHIAMAORD (M/S/P) , spedizioni da chiamate (I)<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oatipo
		{
			// mo_oatipo, mo_oaanno, mo_oaserie, mo_oanum and mo_oariga repeat the shape of the
			// mo_*or reference group. The strings start null and the numbers start at 0.
			get { return _mo_oatipo; }
			set { _mo_oatipo = value; }
		}

		///<summary>
		///Indica doc origine anno.
		///</summary>
		public short? mo_oaanno
		{
			get { return _mo_oaanno; }
			set { _mo_oaanno = value; }
		}

		///<summary>
		///Indica doc origine serie.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oaserie
		{
			get { return _mo_oaserie; }
			set { _mo_oaserie = value; }
		}

		///<summary>
		///Indica doc origine num.
		///</summary>
		public int? mo_oanum
		{
			get { return _mo_oanum; }
			set { _mo_oanum = value; }
		}

		///<summary>
		///Indica riga doc origine.
		///</summary>
		public int? mo_oariga
		{
			get { return _mo_oariga; }
			set { _mo_oariga = value; }
		}

		///<summary>
		///Indica qta assegn. x contratti.
		///</summary>
		public decimal? mo_oaqtadis
		{
			get { return _mo_oaqtadis; }
			set { _mo_oaqtadis = value; }
		}

		///<summary>
		///Indica col.assegnati x contratti.
		///</summary>
		public decimal? mo_oacoldis
		{
			get { return _mo_oacoldis; }
			set { _mo_oacoldis = value; }
		}

		///<summary>
		///Indica val.assegnato x contratti.
		///</summary>
		public decimal? mo_oavaldis
		{
			get { return _mo_oavaldis; }
			set { _mo_oavaldis = value; }
		}

		///<summary>
		///Indica salita a contabilita. C= Contabile D= Deconta.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oasalcon
		{
			get { return _mo_oasalcon; }
			set { _mo_oasalcon = value; }
		}

		///<summary>
		///Indica art.Kit stato in elaborazione.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flelab
		{
			get { return _mo_flelab; }
			set { _mo_flelab = value; }
		}

		///<summary>
		///Indica art.Kit stato elaborato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flcom
		{
			get { return _mo_flcom; }
			set { _mo_flcom = value; }
		}

		///<summary>
		///Indica se la riga diventa netta ad una nuova variazione.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flprznet
		{
			get { return _mo_flprznet; }
			set { _mo_flprznet = value; }
		}

		///<summary>
		///Indica se forfait S/N.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_flforf
		{
			get { return _mo_flforf; }
			set { _mo_flforf = value; }
		}

		///<summary>
		///Indica n. seriale.<br/>
    ///Lunghezza massima campo: <b>30</b>.
		///</summary>
		public string mo_matric
		{
			get { return _mo_matric; }
			set { _mo_matric = value; }
		}

		///<summary>
		///Indica no lanciare ver su kit.
		///</summary>
		public short? mo_verdb
		{
			get { return _mo_verdb; }
			set { _mo_verdb = value; }
		}

		///<summary>
		///Indica UM Prezzo Fornitore.<br/>
    ///Lunghezza massima campo: <b>3</b>.
		///</summary>
		public string mo_umprz
		{
			get { return _mo_umprz; }
			set { _mo_umprz = value; }
		}

		///<summary>
		///Indica qta impegnata per packing list.
		///</summary>
		public decimal? mo_qtap
		{
			get { return _mo_qtap; }
			set { _mo_qtap = value; }
		}

		///<summary>
		///Indica qta evasa p.l.
		///</summary>
		public decimal? mo_qtapeva
		{
			get { return _mo_qtapeva; }
			set { _mo_qtapeva = value; }
		}

		///<summary>
		///Indica quantita' preparata.
		///</summary>
		public decimal? mo_qtappre
		{
			get { return _mo_qtappre; }
			set { _mo_qtappre = value; }
		}

		///<summary>
		///Indica prezzo packing list.
		///</summary>
		public decimal? mo_przp
		{
			get { return _mo_przp; }
			set { _mo_przp = value; }
		}

		///<summary>
		///Indica prezzo valuta packing list.
		///</summary>
		public decimal? mo_przpval
		{
			get { return _mo_przpval; }
			set { _mo_przpval = value; }
		}

		///<summary>
		///Indica prezzo ivato packing list.
		///</summary>
		public decimal? mo_przpiva
		{
			get { return _mo_przpiva; }
			set { _mo_przpiva = value; }
		}

		///<summary>
		///Indica qta da assegnare.
		///</summary>
		public decimal? mo_oaqtapdis
		{
			get { return _mo_oaqtapdis; }
			set { _mo_oaqtapdis = value; }
		}

		///<summary>
		///Indica fase.
		///</summary>
		public short? mo_fase
		{
			get { return _mo_fase; }
			set { _mo_fase = value; }
		}

		///<summary>
		///Indica codice lavoro.
		///</summary>
		public short? mo_codlavo
		{
			get { return _mo_codlavo; }
			set { _mo_codlavo = value; }
		}

		///<summary>
		///Indica Chiave task macro.
		///</summary>
		public int? mo_pmtaskid
		{
			get { return _mo_pmtaskid; }
			set { _mo_pmtaskid = value; }
		}

		///<summary>
		///Indica salita a contabilita' macro: C=Contabile D=Deconta.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_pmsalcon
		{
			get { return _mo_pmsalcon; }
			set { _mo_pmsalcon = value; }
		}

		///<summary>
		///Indica quantita' assegnata per macro.
		///</summary>
		public decimal? mo_pmqtadis
		{
			get { return _mo_pmqtadis; }
			set { _mo_pmqtadis = value; }
		}

		///<summary>
		///Indica Valore assegnato per macro.
		///</summary>
		public decimal? mo_pmvaldis
		{
			get { return _mo_pmvaldis; }
			set { _mo_pmvaldis = value; }
		}

		///<summary>
		///Indica tipo doc.ordine collegato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oqtipo
		{
			// mo_oqtipo through mo_oqriga follow the same five-part reference shape. The
			// constructor leaves the two strings null and starts the numbers at 0.
			get { return _mo_oqtipo; }
			set { _mo_oqtipo = value; }
		}

		///<summary>
		///Indica anno ordine collegato.
		///</summary>
		public short? mo_oqanno
		{
			get { return _mo_oqanno; }
			set { _mo_oqanno = value; }
		}

		///<summary>
		///Indica serie ordine collegato.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oqserie
		{
			get { return _mo_oqserie; }
			set { _mo_oqserie = value; }
		}

		///<summary>
		///Indica num.doc.ordine collegato.
		///</summary>
		public int? mo_oqnum
		{
			get { return _mo_oqnum; }
			set { _mo_oqnum = value; }
		}

		///<summary>
		///Indica riga documento ordine collegato.
		///</summary>
		public int? mo_oqriga
		{
			get { return _mo_oqriga; }
			set { _mo_oqriga = value; }
		}

		///<summary>
		///Indica stato Ok interno.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_oqsalcon
		{
			get { return _mo_oqsalcon; }
			set { _mo_oqsalcon = value; }
		}

		///<summary>
		///Indica ubicazione solo per prodotti formati.<br/>
    ///Lunghezza massima campo: <b>18</b>.
		///</summary>
		public string mo_ubicaz
		{
			// Starts as a single space. Verifica and GetLength both allow 18 characters.
			get { return _mo_ubicaz; }
			set { _mo_ubicaz = value; }
		}

		///<summary>
		///Indica n.prod.o packlist.<br/>
    ///Lunghezza massima campo: <b>18</b>.
		///</summary>
		public string mo_codpf
		{
			// Left null by the constructor. 18 characters at most.
			get { return _mo_codpf; }
			set { _mo_codpf = value; }
		}

		///<summary>
		///Indica data scadenza consegna disponibile.
		///</summary>
		public DateTime? mo_dtvaldb
		{
			get { return _mo_dtvaldb; }
			set { _mo_dtvaldb = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_dtvaldb_Str
    {
			get { return TnetConvert.ToDataString(_mo_dtvaldb); }
			set { _mo_dtvaldb = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica versione coll.e(uso interno).
		///</summary>
		public int? mo_oqvers
		{
			get { return _mo_oqvers; }
			set { _mo_oqvers = value; }
		}

		///<summary>
		///Indica il codice tipo progetto.
		///</summary>
		public short? mo_codtpro
		{
			get { return _mo_codtpro; }
			set { _mo_codtpro = value; }
		}

		///<summary>
		///Indica riga autorizzata: S=si N=no.<br/>
    ///Lunghezza massima campo: <b>1</b>.
		///</summary>
		public string mo_autoriz
		{
			get { return _mo_autoriz; }
			set { _mo_autoriz = value; }
		}

		///<summary>
		///Indica data conclusione testa commessa.
		///</summary>
		public DateTime? mo_datini
		{
			get { return _mo_datini; }
			set { _mo_datini = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_datini_Str
    {
			// Same TnetConvert round trip, over mo_datini; mo_datfin_Str below does the same for
			// mo_datfin.
			get { return TnetConvert.ToDataString(_mo_datini); }
			set { _mo_datini = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica data conclusione testa commessa.
		///</summary>
		public DateTime? mo_datfin
		{
			get { return _mo_datfin; }
			set { _mo_datfin = value; }
		}
    ///<summary>
		///Data Ordine stringa.<br/>
		///</summary>
    public string mo_datfin_Str
    {
			get { return TnetConvert.ToDataString(_mo_datfin); }
			set { _mo_datfin = TnetConvert.ToDatetimeOrNull(value); }
    }
		///<summary>
		///Indica codice taglia.<br/>
    ///Lunghezza massima campo: <b>5</b>.
		///</summary>
		public string mo_tctaglia
		{
			// Five characters at most. Starts as a single space.
			get { return _mo_tctaglia; }
			set { _mo_tctaglia = value; }
		}

		///<summary>
		///Indica l indice tabella taglie.
		///</summary>
		public short? mo_tcindtagl
		{
			get { return _mo_tcindtagl; }
			set { _mo_tcindtagl = value; }
		}

    /// <summary>
    /// NN_ properties give a non-nullable view of a field. The nullable value is boxed into object
    /// for Convert.ToInt16, so a null field arrives as a null object, which Convert.ToInt16 turns
    /// into 0. The catch is reached only if the conversion itself throws. For example, _mo_anno
    /// null gives 0 and _mo_anno 12 gives 12. A 0 here cannot be told apart from a stored 0.
    /// </summary>
    public short NN_mo_anno
    {
      get { try { return Convert.ToInt16(_mo_anno); } catch { return 0; } }
    }
		/// <summary>
		/// Int variant of the same pattern: Convert.ToInt32 of a null object gives 0, and a set
		/// value comes back unchanged.
		/// </summary>
		public int NN_mo_numord
    {
      get { try { return Convert.ToInt32(_mo_numord); } catch { return 0; } }
    }
		public int NN_mo_riga
    {
      get { try { return Convert.ToInt32(_mo_riga); } catch { return 0; } }
    }
    /// <summary>
    /// For dates the null case does not use the catch. Convert.ToDateTime on a null object returns
    /// DateTime.MinValue, so a null _mo_datcons yields DateTime.MinValue, and the 1900 fallback is
    /// returned only when the conversion throws.
    /// </summary>
    public System.DateTime NN_mo_datcons
    {
      get { try { return Convert.ToDateTime(_mo_datcons); } catch { return new DateTime(1900, 1, 1); } }
    }
		public short NN_mo_magaz
    {
      get { try { return Convert.ToInt16(_mo_magaz); } catch { return 0; } }
    }
		/// <summary>
		/// Decimal variant: a null field gives 0 from Convert.ToDecimal, and a value such as 3.5
		/// comes back unchanged because the boxed decimal converts to itself.
		/// </summary>
		public decimal NN_mo_magaz2
    {
      get { try { return Convert.ToDecimal(_mo_magaz2); } catch { return 0; } }
    }
		public decimal NN_mo_colli
    {
      get { try { return Convert.ToDecimal(_mo_colli); } catch { return 0; } }
    }
		public decimal NN_mo_coleva
    {
      get { try { return Convert.ToDecimal(_mo_coleva); } catch { return 0; } }
    }
		public decimal NN_mo_quant
    {
      get { try { return Convert.ToDecimal(_mo_quant); } catch { return 0; } }
    }
		public decimal NN_mo_quaeva
    {
      get { try { return Convert.ToDecimal(_mo_quaeva); } catch { return 0; } }
    }
		public decimal NN_mo_colpre
    {
      get { try { return Convert.ToDecimal(_mo_colpre); } catch { return 0; } }
    }
		public decimal NN_mo_quapre
    {
      get { try { return Convert.ToDecimal(_mo_quapre); } catch { return 0; } }
    }
		/// <summary>
		/// Arithmetic on the NN_ form needs no null check, but a missing price and a zero price
		/// both read as 0.
		/// </summary>
		public decimal NN_mo_prezzo
    {
      get { try { return Convert.ToDecimal(_mo_prezzo); } catch { return 0; } }
    }
		public decimal NN_mo_scont1
    {
      get { try { return Convert.ToDecimal(_mo_scont1); } catch { return 0; } }
    }
		public decimal NN_mo_scont2
    {
      get { try { return Convert.ToDecimal(_mo_scont2); } catch { return 0; } }
    }
		public decimal NN_mo_scont3
    {
      get { try { return Convert.ToDecimal(_mo_scont3); } catch { return 0; } }
    }
		public decimal NN_mo_provv
    {
      get { try { return Convert.ToDecimal(_mo_provv); } catch { return 0; } }
    }
		public short NN_mo_codiva
    {
      get { try { return Convert.ToInt16(_mo_codiva); } catch { return 0; } }
    }
		public decimal NN_mo_preziva
    {
      get { try { return Convert.ToDecimal(_mo_preziva); } catch { return 0; } }
    }
		public decimal NN_mo_prezvalc
    {
      get { try { return Convert.ToDecimal(_mo_prezvalc); } catch { return 0; } }
    }
		public int NN_mo_commen
    {
      get { try { return Convert.ToInt32(_mo_commen); } catch { return 0; } }
    }
		public short NN_mo_controp
    {
      get { try { return Convert.ToInt16(_mo_controp); } catch { return 0; } }
    }
		public decimal NN_mo_provv2
    {
      get { try { return Convert.ToDecimal(_mo_provv2); } catch { return 0; } }
    }
		public short NN_mo_annoor
    {
      get { try { return Convert.ToInt16(_mo_annoor); } catch { return 0; } }
    }
		public int NN_mo_numordor
    {
      get { try { return Convert.ToInt32(_mo_numordor); } catch { return 0; } }
    }
		public int NN_mo_rigaor
    {
      get { try { return Convert.ToInt32(_mo_rigaor); } catch { return 0; } }
    }
		public decimal NN_mo_prelist
    {
      get { try { return Convert.ToDecimal(_mo_prelist); } catch { return 0; } }
    }
		public int NN_mo_commeca
    {
      get { try { return Convert.ToInt32(_mo_commeca); } catch { return 0; } }
    }
		public decimal NN_mo_valore
    {
      get { try { return Convert.ToDecimal(_mo_valore); } catch { return 0; } }
    }
		public decimal NN_mo_contocontr
    {
      get { try { return Convert.ToDecimal(_mo_contocontr); } catch { return 0; } }
    }
		public int NN_mo_codcena
    {
      get { try { return Convert.ToInt32(_mo_codcena); } catch { return 0; } }
    }
		public short NN_mo_codvuo
    {
      get { try { return Convert.ToInt16(_mo_codvuo); } catch { return 0; } }
    }
		public decimal NN_mo_vprovv
    {
      get { try { return Convert.ToDecimal(_mo_vprovv); } catch { return 0; } }
    }
		public decimal NN_mo_vprovv2
    {
      get { try { return Convert.ToDecimal(_mo_vprovv2); } catch { return 0; } }
    }
		public int NN_mo_lotto
    {
      get { try { return Convert.ToInt32(_mo_lotto); } catch { return 0; } }
    }
    /// <summary>
    /// Same DateTime rule as NN_mo_datcons: null gives DateTime.MinValue, not the 1900 fallback.
    /// </summary>
    public System.DateTime NN_mo_datconsor
    {
      get { try { return Convert.ToDateTime(_mo_datconsor); } catch { return new DateTime(1900, 1, 1); } }
    }
		public int NN_mo_codclie
    {
      get { try { return Convert.ToInt32(_mo_codclie); } catch { return 0; } }
    }
		public decimal NN_mo_misura1
    {
      get { try { return Convert.ToDecimal(_mo_misura1); } catch { return 0; } }
    }
		public decimal NN_mo_misura2
    {
      get { try { return Convert.ToDecimal(_mo_misura2); } catch { return 0; } }
    }
		public decimal NN_mo_misura3
    {
      get { try { return Convert.ToDecimal(_mo_misura3); } catch { return 0; } }
    }
    public System.DateTime NN_mo_ultagg
    {
      get { try { return Convert.ToDateTime(_mo_ultagg); } catch { return new DateTime(1900, 1, 1); } }
    }
		/// <summary>
		/// A null field reads as 0 here, while a freshly constructed object holds 1. The two differ
		/// only after the field has been set to null explicitly.
		/// </summary>
		public decimal NN_mo_perqta
    {
      get { try { return Convert.ToDecimal(_mo_perqta); } catch { return 0; } }
    }
		public int NN_mo_ktriga
    {
      get { try { return Convert.ToInt32(_mo_ktriga); } catch { return 0; } }
    }
		public decimal NN_mo_prezivav
    {
      get { try { return Convert.ToDecimal(_mo_prezivav); } catch { return 0; } }
    }
		public decimal NN_mo_valorev
    {
      get { try { return Convert.ToDecimal(_mo_valorev); } catch { return 0; } }
    }
		public decimal NN_mo_valoremm
    {
      get { try { return Convert.ToDecimal(_mo_valoremm); } catch { return 0; } }
    }
		public decimal NN_mo_scont4
    {
      get { try { return Convert.ToDecimal(_mo_scont4); } catch { return 0; } }
    }
		public decimal NN_mo_scont5
    {
      get { try { return Convert.ToDecimal(_mo_scont5); } catch { return 0; } }
    }
		public decimal NN_mo_scont6
    {
      get { try { return Convert.ToDecimal(_mo_scont6); } catch { return 0; } }
    }
		public short NN_mo_oaanno
    {
      get { try { return Convert.ToInt16(_mo_oaanno); } catch { return 0; } }
    }
		public int NN_mo_oanum
    {
      get { try { return Convert.ToInt32(_mo_oanum); } catch { return 0; } }
    }
		public int NN_mo_oariga
    {
      get { try { return Convert.ToInt32(_mo_oariga); } catch { return 0; } }
    }
		public decimal NN_mo_oaqtadis
    {
      get { try { return Convert.ToDecimal(_mo_oaqtadis); } catch { return 0; } }
    }
		public decimal NN_mo_oacoldis
    {
      get { try { return Convert.ToDecimal(_mo_oacoldis); } catch { return 0; } }
    }
		public decimal NN_mo_oavaldis
    {
      get { try { return Convert.ToDecimal(_mo_oavaldis); } catch { return 0; } }
    }
		public short NN_mo_verdb
    {
      get { try { return Convert.ToInt16(_mo_verdb); } catch { return 0; } }
    }
		public decimal NN_mo_qtap
    {
      get { try { return Convert.ToDecimal(_mo_qtap); } catch { return 0; } }
    }
		public decimal NN_mo_qtapeva
    {
      get { try { return Convert.ToDecimal(_mo_qtapeva); } catch { return 0; } }
    }
		public decimal NN_mo_qtappre
    {
      get { try { return Convert.ToDecimal(_mo_qtappre); } catch { return 0; } }
    }
		public decimal NN_mo_przp
    {
      get { try { return Convert.ToDecimal(_mo_przp); } catch { return 0; } }
    }
		public decimal NN_mo_przpval
    {
      get { try { return Convert.ToDecimal(_mo_przpval); } catch { return 0; } }
    }
		public decimal NN_mo_przpiva
    {
      get { try { return Convert.ToDecimal(_mo_przpiva); } catch { return 0; } }
    }
		public decimal NN_mo_oaqtapdis
    {
      get { try { return Convert.ToDecimal(_mo_oaqtapdis); } catch { return 0; } }
    }
		public short NN_mo_fase
    {
      get { try { return Convert.ToInt16(_mo_fase); } catch { return 0; } }
    }
		public short NN_mo_codlavo
    {
      get { try { return Convert.ToInt16(_mo_codlavo); } catch { return 0; } }
    }
		public int NN_mo_pmtaskid
    {
      get { try { return Convert.ToInt32(_mo_pmtaskid); } catch { return 0; } }
    }
		public decimal NN_mo_pmqtadis
    {
      get { try { return Convert.ToDecimal(_mo_pmqtadis); } catch { return 0; } }
    }
		public decimal NN_mo_pmvaldis
    {
      get { try { return Convert.ToDecimal(_mo_pmvaldis); } catch { return 0; } }
    }
		public short NN_mo_oqanno
    {
      get { try { return Convert.ToInt16(_mo_oqanno); } catch { return 0; } }
    }
		public int NN_mo_oqnum
    {
      get { try { return Convert.ToInt32(_mo_oqnum); } catch { return 0; } }
    }
		public int NN_mo_oqriga
    {
      get { try { return Convert.ToInt32(_mo_oqriga); } catch { return 0; } }
    }
    /// <summary>
    /// Null gives DateTime.MinValue. That value lies below the range of SQL Server's datetime type,
    /// so it cannot be assigned back to mo_dtvaldb and saved.
    /// </summary>
    public System.DateTime NN_mo_dtvaldb
    {
      get { try { return Convert.ToDateTime(_mo_dtvaldb); } catch { return new DateTime(1900, 1, 1); } }
    }
		public int NN_mo_oqvers
    {
      get { try { return Convert.ToInt32(_mo_oqvers); } catch { return 0; } }
    }
		public short NN_mo_codtpro
    {
      get { try { return Convert.ToInt16(_mo_codtpro); } catch { return 0; } }
    }
    public System.DateTime NN_mo_datini
    {
      get { try { return Convert.ToDateTime(_mo_datini); } catch { return new DateTime(1900, 1, 1); } }
    }
    public System.DateTime NN_mo_datfin
    {
      get { try { return Convert.ToDateTime(_mo_datfin); } catch { return new DateTime(1900, 1, 1); } }
    }
		public short NN_mo_tcindtagl
    {
      get { try { return Convert.ToInt16(_mo_tcindtagl); } catch { return 0; } }
    }
		/// <summary>
		/// The public setter lets a caller force Save down the UPDATE path for an object it built
		/// by hand, or down the INSERT path for one it read. Nothing in the class clears the flag
		/// after Insert.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion


		#region Costruttore
		/// <summary>
		/// Sets defaults for most columns, so a new object can be inserted without assigning every
		/// field. Numbers start at 0 (mo_perqta at 1), dates at 1900, one-character flags at
		/// letters such as "N" or "C", and several codes at a single space. The six key columns
		/// stay null, as do mo_unmis, mo_descr, mo_note, mo_tiporkor, mo_serieor, mo_desint,
		/// mo_oatipo, mo_oaserie, mo_oqtipo, mo_oqserie and mo_codpf. GetByReaderRow also starts
		/// from these values.
		/// </summary>
		public movord()
		{
        
			//Definizione valori predefiniti campi
			int defaultOne=1;
			// Starts true so that Save on a freshly built object inserts.
			_IsNew = true;
			_mo_codart = @" ";
			// The literal is parsed with the it-IT culture, which reads the day before the month;
			// since both parts are 01, the order makes no difference. Passing false turns off user
			// overrides of that culture's settings, so the machine's regional changes cannot
			// affect the parse.
			_mo_datcons = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_mo_magaz = 0;
			_mo_magaz2 = 0;
			_mo_colli = 0;
			_mo_coleva = 0;
			_mo_quant = 0;
			_mo_quaeva = 0;
			// _mo_flevas and _mo_flevapre both start at "C".
			_mo_flevas = @"C";
			_mo_colpre = 0;
			_mo_quapre = 0;
			_mo_flevapre = @"C";
			_mo_prezzo = 0;
			_mo_scont1 = 0;
			_mo_scont2 = 0;
			_mo_scont3 = 0;
			_mo_provv = 0;
			_mo_codiva = 0;
			_mo_preziva = 0;
			_mo_prezvalc = 0;
			_mo_commen = 0;
			_mo_controp = 0;
			// _mo_stasino starts at "S", unlike the neighbouring flags, which start at "N" or "C".
			_mo_stasino = @"S";
			_mo_provv2 = 0;
			_mo_annoor = 0;
			_mo_numordor = 0;
			_mo_rigaor = 0;
			_mo_prelist = 0;
			// Codes such as mo_codcfam, mo_subcommeca, mo_ump and mo_umprz start as a single space
			// rather than null, so an insert writes a blank for them, not NULL.
			_mo_codcfam = @" ";
			_mo_commeca = 0;
			_mo_subcommeca = @" ";
			_mo_valore = 0;
			_mo_contocontr = 0;
			_mo_codcena = 0;
			_mo_codvuo = 0;
			_mo_vprovv = 0;
			_mo_vprovv2 = 0;
			_mo_ump = @" ";
			// _mo_confermato, _mo_rilasciato, _mo_aperto and _mo_ricimp all start at "N".
			_mo_confermato = @"N";
			_mo_lotto = 0;
			_mo_rilasciato = @"N";
			_mo_aperto = @"N";
			_mo_ricimp = @"N";
			_mo_datconsor = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_mo_codclie = 0;
			_mo_misura1 = 0;
			_mo_misura2 = 0;
			_mo_misura3 = 0;
			_mo_ultagg = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			// defaultOne is an int, widened to decimal? on assignment, which gives mo_perqta the
			// value 1.
			_mo_perqta = defaultOne;
			_mo_flkit = @" ";
			_mo_ktriga = 0;
			_mo_prezivav = 0;
			_mo_valorev = 0;
			_mo_valoremm = 0;
			_mo_scont4 = 0;
			_mo_scont5 = 0;
			_mo_scont6 = 0;
			_mo_oaanno = 0;
			_mo_oanum = 0;
			_mo_oariga = 0;
			_mo_oaqtadis = 0;
			_mo_oacoldis = 0;
			_mo_oavaldis = 0;
			// The three *salcon flags, _mo_oasalcon, _mo_pmsalcon and _mo_oqsalcon, all default to
			// "C".
			_mo_oasalcon = @"C";
			// _mo_flelab through _mo_flforf start at "N".
			_mo_flelab = @"N";
			_mo_flcom = @"N";
			_mo_flprznet = @"N";
			_mo_flforf = @"N";
			_mo_matric = @" ";
			_mo_verdb = 0;
			_mo_umprz = @" ";
			_mo_qtap = 0;
			_mo_qtapeva = 0;
			_mo_qtappre = 0;
			_mo_przp = 0;
			_mo_przpval = 0;
			_mo_przpiva = 0;
			_mo_oaqtapdis = 0;
			_mo_fase = 0;
			_mo_codlavo = 0;
			_mo_pmtaskid = 0;
			_mo_pmsalcon = @"C";
			_mo_pmqtadis = 0;
			_mo_pmvaldis = 0;
			_mo_oqanno = 0;
			_mo_oqnum = 0;
			_mo_oqriga = 0;
			_mo_oqsalcon = @"C";
			_mo_ubicaz = @" ";
			_mo_dtvaldb = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_mo_oqvers = 0;
			_mo_codtpro = 0;
			_mo_autoriz = @"N";
			_mo_datini = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_mo_datfin = System.DateTime.Parse("01/01/1900",new System.Globalization.CultureInfo("it-IT",false));
			_mo_tctaglia = @" ";
			_mo_tcindtagl = 0;
		}
		#endregion

		#region Metodi Static

		/// <summary>
		/// Builds one movord from the reader's current row, so the caller must already have called
		/// Read. It starts from a new object, so every DBNull column keeps the constructor default
		/// rather than becoming null. For example, a NULL mo_quant reads back as 0, while a NULL
		/// mo_unmis stays null because the constructor never sets it. Columns are looked up by
		/// name, so the query must return each of them; a missing column makes the indexer throw
		/// IndexOutOfRangeException.
		/// </summary>
		private static movord GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			DB.movord d = new movord();
			// Each block compares with DBNull.Value before converting. Without that check,
			// Convert.ToString on DBNull would give an empty string, and the numeric and date
			// conversions would throw InvalidCastException.
			if (rd["codditt"] != System.DBNull.Value)
			{
				// Key columns are read like any other column. A NULL key part leaves that key
				// field null, because the constructor sets no default for it.
				d.codditt = Convert.ToString( rd["codditt"]);
			}
			if (rd["mo_tipork"] != System.DBNull.Value)
			{
				d.mo_tipork = Convert.ToString( rd["mo_tipork"]);
			}
			// Convert.ToInt16 throws OverflowException if the stored number lies outside
			// -32768..32767, for example 40000. The same applies to every short field below.
			if (rd["mo_anno"]!=System.DBNull.Value)
			{
				d.mo_anno = Convert.ToInt16( rd["mo_anno"]);
			}
			if (rd["mo_serie"] != System.DBNull.Value)
			{
				d.mo_serie = Convert.ToString( rd["mo_serie"]);
			}
			if (rd["mo_numord"]!=System.DBNull.Value)
			{
				d.mo_numord = Convert.ToInt32( rd["mo_numord"]);
			}
			if (rd["mo_riga"]!=System.DBNull.Value)
			{
				d.mo_riga = Convert.ToInt32( rd["mo_riga"]);
			}
			if (rd["mo_codart"] != System.DBNull.Value)
			{
				// A NULL mo_codart keeps the constructor's single space.
				d.mo_codart = Convert.ToString( rd["mo_codart"]);
			}
			// After a read, a NULL date and a stored 1900 date look the same, because DBNull dates
			// keep the constructor's 1900 value.
			if (rd["mo_datcons"]!=System.DBNull.Value)
			{
				d.mo_datcons = Convert.ToDateTime( rd["mo_datcons"]);
			}
			if (rd["mo_magaz"]!=System.DBNull.Value)
			{
				d.mo_magaz = Convert.ToInt16( rd["mo_magaz"]);
			}
			if (rd["mo_magaz2"]!=System.DBNull.Value)
			{
				d.mo_magaz2 = Convert.ToDecimal( rd["mo_magaz2"]);
			}
			if (rd["mo_unmis"] != System.DBNull.Value)
			{
				d.mo_unmis = Convert.ToString( rd["mo_unmis"]);
			}
			if (rd["mo_descr"] != System.DBNull.Value)
			{
				d.mo_descr = Convert.ToString( rd["mo_descr"]);
			}
			if (rd["mo_colli"]!=System.DBNull.Value)
			{
				d.mo_colli = Convert.ToDecimal( rd["mo_colli"]);
			}
			if (rd["mo_coleva"]!=System.DBNull.Value)
			{
				d.mo_coleva = Convert.ToDecimal( rd["mo_coleva"]);
			}
			if (rd["mo_quant"]!=System.DBNull.Value)
			{
				d.mo_quant = Convert.ToDecimal( rd["mo_quant"]);
			}
			if (rd["mo_quaeva"]!=System.DBNull.Value)
			{
				d.mo_quaeva = Convert.ToDecimal( rd["mo_quaeva"]);
			}
			if (rd["mo_flevas"] != System.DBNull.Value)
			{
				d.mo_flevas = Convert.ToString( rd["mo_flevas"]);
			}
			if (rd["mo_colpre"]!=System.DBNull.Value)
			{
				d.mo_colpre = Convert.ToDecimal( rd["mo_colpre"]);
			}
			if (rd["mo_quapre"]!=System.DBNull.Value)
			{
				d.mo_quapre = Convert.ToDecimal( rd["mo_quapre"]);
			}
			if (rd["mo_flevapre"] != System.DBNull.Value)
			{
				d.mo_flevapre = Convert.ToString( rd["mo_flevapre"]);
			}
			if (rd["mo_prezzo"]!=System.DBNull.Value)
			{
				d.mo_prezzo = Convert.ToDecimal( rd["mo_prezzo"]);
			}
			if (rd["mo_scont1"]!=System.DBNull.Value)
			{
				d.mo_scont1 = Convert.ToDecimal( rd["mo_scont1"]);
			}
			if (rd["mo_scont2"]!=System.DBNull.Value)
			{
				d.mo_scont2 = Convert.ToDecimal( rd["mo_scont2"]);
			}
			if (rd["mo_scont3"]!=System.DBNull.Value)
			{
				d.mo_scont3 = Convert.ToDecimal( rd["mo_scont3"]);
			}
			if (rd["mo_provv"]!=System.DBNull.Value)
			{
				d.mo_provv = Convert.ToDecimal( rd["mo_provv"]);
			}
			if (rd["mo_codiva"]!=System.DBNull.Value)
			{
				d.mo_codiva = Convert.ToInt16( rd["mo_codiva"]);
			}
			if (rd["mo_preziva"]!=System.DBNull.Value)
			{
				d.mo_preziva = Convert.ToDecimal( rd["mo_preziva"]);
			}
			if (rd["mo_prezvalc"]!=System.DBNull.Value)
			{
				d.mo_prezvalc = Convert.ToDecimal( rd["mo_prezvalc"]);
			}
			if (rd["mo_commen"]!=System.DBNull.Value)
			{
				d.mo_commen = Convert.ToInt32( rd["mo_commen"]);
			}
			if (rd["mo_note"] != System.DBNull.Value)
			{
				d.mo_note = Convert.ToString( rd["mo_note"]);
			}
			if (rd["mo_controp"]!=System.DBNull.Value)
			{
				d.mo_controp = Convert.ToInt16( rd["mo_controp"]);
			}
			if (rd["mo_stasino"] != System.DBNull.Value)
			{
				d.mo_stasino = Convert.ToString( rd["mo_stasino"]);
			}
			if (rd["mo_provv2"]!=System.DBNull.Value)
			{
				d.mo_provv2 = Convert.ToDecimal( rd["mo_provv2"]);
			}
			if (rd["mo_tiporkor"] != System.DBNull.Value)
			{
				d.mo_tiporkor = Convert.ToString( rd["mo_tiporkor"]);
			}
			if (rd["mo_annoor"]!=System.DBNull.Value)
			{
				d.mo_annoor = Convert.ToInt16( rd["mo_annoor"]);
			}
			if (rd["mo_serieor"] != System.DBNull.Value)
			{
				d.mo_serieor = Convert.ToString( rd["mo_serieor"]);
			}
			if (rd["mo_numordor"]!=System.DBNull.Value)
			{
				d.mo_numordor = Convert.ToInt32( rd["mo_numordor"]);
			}
			if (rd["mo_rigaor"]!=System.DBNull.Value)
			{
				d.mo_rigaor = Convert.ToInt32( rd["mo_rigaor"]);
			}
			if (rd["mo_prelist"]!=System.DBNull.Value)
			{
				d.mo_prelist = Convert.ToDecimal( rd["mo_prelist"]);
			}
			if (rd["mo_codcfam"] != System.DBNull.Value)
			{
				d.mo_codcfam = Convert.ToString( rd["mo_codcfam"]);
			}
			if (rd["mo_commeca"]!=System.DBNull.Value)
			{
				d.mo_commeca = Convert.ToInt32( rd["mo_commeca"]);
			}
			if (rd["mo_subcommeca"] != System.DBNull.Value)
			{
				d.mo_subcommeca = Convert.ToString( rd["mo_subcommeca"]);
			}
			if (rd["mo_valore"]!=System.DBNull.Value)
			{
				d.mo_valore = Convert.ToDecimal( rd["mo_valore"]);
			}
			if (rd["mo_contocontr"]!=System.DBNull.Value)
			{
				d.mo_contocontr = Convert.ToDecimal( rd["mo_contocontr"]);
			}
			if (rd["mo_codcena"]!=System.DBNull.Value)
			{
				d.mo_codcena = Convert.ToInt32( rd["mo_codcena"]);
			}
			if (rd["mo_desint"] != System.DBNull.Value)
			{
				d.mo_desint = Convert.ToString( rd["mo_desint"]);
			}
			if (rd["mo_codvuo"]!=System.DBNull.Value)
			{
				d.mo_codvuo = Convert.ToInt16( rd["mo_codvuo"]);
			}
			if (rd["mo_vprovv"]!=System.DBNull.Value)
			{
				d.mo_vprovv = Convert.ToDecimal( rd["mo_vprovv"]);
			}
			if (rd["mo_vprovv2"]!=System.DBNull.Value)
			{
				d.mo_vprovv2 = Convert.ToDecimal( rd["mo_vprovv2"]);
			}
			if (rd["mo_ump"] != System.DBNull.Value)
			{
				d.mo_ump = Convert.ToString( rd["mo_ump"]);
			}
			if (rd["mo_confermato"] != System.DBNull.Value)
			{
				d.mo_confermato = Convert.ToString( rd["mo_confermato"]);
			}
			if (rd["mo_lotto"]!=System.DBNull.Value)
			{
				d.mo_lotto = Convert.ToInt32( rd["mo_lotto"]);
			}
			if (rd["mo_rilasciato"] != System.DBNull.Value)
			{
				d.mo_rilasciato = Convert.ToString( rd["mo_rilasciato"]);
			}
			if (rd["mo_aperto"] != System.DBNull.Value)
			{
				d.mo_aperto = Convert.ToString( rd["mo_aperto"]);
			}
			if (rd["mo_ricimp"] != System.DBNull.Value)
			{
				d.mo_ricimp = Convert.ToString( rd["mo_ricimp"]);
			}
			if (rd["mo_datconsor"]!=System.DBNull.Value)
			{
				d.mo_datconsor = Convert.ToDateTime( rd["mo_datconsor"]);
			}
			if (rd["mo_codclie"]!=System.DBNull.Value)
			{
				d.mo_codclie = Convert.ToInt32( rd["mo_codclie"]);
			}
			if (rd["mo_misura1"]!=System.DBNull.Value)
			{
				d.mo_misura1 = Convert.ToDecimal( rd["mo_misura1"]);
			}
			if (rd["mo_misura2"]!=System.DBNull.Value)
			{
				d.mo_misura2 = Convert.ToDecimal( rd["mo_misura2"]);
			}
			if (rd["mo_misura3"]!=System.DBNull.Value)
			{
				d.mo_misura3 = Convert.ToDecimal( rd["mo_misura3"]);
			}
			if (rd["mo_ultagg"]!=System.DBNull.Value)
			{
				d.mo_ultagg = Convert.ToDateTime( rd["mo_ultagg"]);
			}
			// A NULL mo_perqta keeps the constructor's 1 rather than becoming 0.
			if (rd["mo_perqta"]!=System.DBNull.Value)
			{
				d.mo_perqta = Convert.ToDecimal( rd["mo_perqta"]);
			}
			if (rd["mo_flkit"] != System.DBNull.Value)
			{
				d.mo_flkit = Convert.ToString( rd["mo_flkit"]);
			}
			if (rd["mo_ktriga"]!=System.DBNull.Value)
			{
				d.mo_ktriga = Convert.ToInt32( rd["mo_ktriga"]);
			}
			if (rd["mo_prezivav"]!=System.DBNull.Value)
			{
				d.mo_prezivav = Convert.ToDecimal( rd["mo_prezivav"]);
			}
			if (rd["mo_valorev"]!=System.DBNull.Value)
			{
				d.mo_valorev = Convert.ToDecimal( rd["mo_valorev"]);
			}
			if (rd["mo_valoremm"]!=System.DBNull.Value)
			{
				d.mo_valoremm = Convert.ToDecimal( rd["mo_valoremm"]);
			}
			if (rd["mo_scont4"]!=System.DBNull.Value)
			{
				d.mo_scont4 = Convert.ToDecimal( rd["mo_scont4"]);
			}
			if (rd["mo_scont5"]!=System.DBNull.Value)
			{
				d.mo_scont5 = Convert.ToDecimal( rd["mo_scont5"]);
			}
			if (rd["mo_scont6"]!=System.DBNull.Value)
			{
				d.mo_scont6 = Convert.ToDecimal( rd["mo_scont6"]);
			}
			if (rd["mo_oatipo"] != System.DBNull.Value)
			{
				d.mo_oatipo = Convert.ToString( rd["mo_oatipo"]);
			}
			if (rd["mo_oaanno"]!=System.DBNull.Value)
			{
				d.mo_oaanno = Convert.ToInt16( rd["mo_oaanno"]);
			}
			if (rd["mo_oaserie"] != System.DBNull.Value)
			{
				d.mo_oaserie = Convert.ToString( rd["mo_oaserie"]);
			}
			if (rd["mo_oanum"]!=System.DBNull.Value)
			{
				d.mo_oanum = Convert.ToInt32( rd["mo_oanum"]);
			}
			if (rd["mo_oariga"]!=System.DBNull.Value)
			{
				d.mo_oariga = Convert.ToInt32( rd["mo_oariga"]);
			}
			if (rd["mo_oaqtadis"]!=System.DBNull.Value)
			{
				d.mo_oaqtadis = Convert.ToDecimal( rd["mo_oaqtadis"]);
			}
			if (rd["mo_oacoldis"]!=System.DBNull.Value)
			{
				d.mo_oacoldis = Convert.ToDecimal( rd["mo_oacoldis"]);
			}
			if (rd["mo_oavaldis"]!=System.DBNull.Value)
			{
				d.mo_oavaldis = Convert.ToDecimal( rd["mo_oavaldis"]);
			}
			if (rd["mo_oasalcon"] != System.DBNull.Value)
			{
				d.mo_oasalcon = Convert.ToString( rd["mo_oasalcon"]);
			}
			if (rd["mo_flelab"] != System.DBNull.Value)
			{
				d.mo_flelab = Convert.ToString( rd["mo_flelab"]);
			}
			if (rd["mo_flcom"] != System.DBNull.Value)
			{
				d.mo_flcom = Convert.ToString( rd["mo_flcom"]);
			}
			if (rd["mo_flprznet"] != System.DBNull.Value)
			{
				d.mo_flprznet = Convert.ToString( rd["mo_flprznet"]);
			}
			if (rd["mo_flforf"] != System.DBNull.Value)
			{
				d.mo_flforf = Convert.ToString( rd["mo_flforf"]);
			}
			if (rd["mo_matric"] != System.DBNull.Value)
			{
				d.mo_matric = Convert.ToString( rd["mo_matric"]);
			}
			if (rd["mo_verdb"]!=System.DBNull.Value)
			{
				d.mo_verdb = Convert.ToInt16( rd["mo_verdb"]);
			}
			if (rd["mo_umprz"] != System.DBNull.Value)
			{
				d.mo_umprz = Convert.ToString( rd["mo_umprz"]);
			}
			if (rd["mo_qtap"]!=System.DBNull.Value)
			{
				d.mo_qtap = Convert.ToDecimal( rd["mo_qtap"]);
			}
			if (rd["mo_qtapeva"]!=System.DBNull.Value)
			{
				d.mo_qtapeva = Convert.ToDecimal( rd["mo_qtapeva"]);
			}
			if (rd["mo_qtappre"]!=System.DBNull.Value)
			{
				d.mo_qtappre = Convert.ToDecimal( rd["mo_qtappre"]);
			}
			if (rd["mo_przp"]!=System.DBNull.Value)
			{
				d.mo_przp = Convert.ToDecimal( rd["mo_przp"]);
			}
			if (rd["mo_przpval"]!=System.DBNull.Value)
			{
				d.mo_przpval = Convert.ToDecimal( rd["mo_przpval"]);
			}
			if (rd["mo_przpiva"]!=System.DBNull.Value)
			{
				d.mo_przpiva = Convert.ToDecimal( rd["mo_przpiva"]);
			}
			if (rd["mo_oaqtapdis"]!=System.DBNull.Value)
			{
				d.mo_oaqtapdis = Convert.ToDecimal( rd["mo_oaqtapdis"]);
			}
			if (rd["mo_fase"]!=System.DBNull.Value)
			{
				d.mo_fase = Convert.ToInt16( rd["mo_fase"]);
			}
			if (rd["mo_codlavo"]!=System.DBNull.Value)
			{
				d.mo_codlavo = Convert.ToInt16( rd["mo_codlavo"]);
			}
			if (rd["mo_pmtaskid"]!=System.DBNull.Value)
			{
				d.mo_pmtaskid = Convert.ToInt32( rd["mo_pmtaskid"]);
			}
			if (rd["mo_pmsalcon"] != System.DBNull.Value)
			{
				d.mo_pmsalcon = Convert.ToString( rd["mo_pmsalcon"]);
			}
			if (rd["mo_pmqtadis"]!=System.DBNull.Value)
			{
				d.mo_pmqtadis = Convert.ToDecimal( rd["mo_pmqtadis"]);
			}
			if (rd["mo_pmvaldis"]!=System.DBNull.Value)
			{
				d.mo_pmvaldis = Convert.ToDecimal( rd["mo_pmvaldis"]);
			}
			if (rd["mo_oqtipo"] != System.DBNull.Value)
			{
				d.mo_oqtipo = Convert.ToString( rd["mo_oqtipo"]);
			}
			if (rd["mo_oqanno"]!=System.DBNull.Value)
			{
				d.mo_oqanno = Convert.ToInt16( rd["mo_oqanno"]);
			}
			if (rd["mo_oqserie"] != System.DBNull.Value)
			{
				d.mo_oqserie = Convert.ToString( rd["mo_oqserie"]);
			}
			if (rd["mo_oqnum"]!=System.DBNull.Value)
			{
				d.mo_oqnum = Convert.ToInt32( rd["mo_oqnum"]);
			}
			if (rd["mo_oqriga"]!=System.DBNull.Value)
			{
				d.mo_oqriga = Convert.ToInt32( rd["mo_oqriga"]);
			}
			if (rd["mo_oqsalcon"] != System.DBNull.Value)
			{
				d.mo_oqsalcon = Convert.ToString( rd["mo_oqsalcon"]);
			}
			if (rd["mo_ubicaz"] != System.DBNull.Value)
			{
				d.mo_ubicaz = Convert.ToString( rd["mo_ubicaz"]);
			}
			if (rd["mo_codpf"] != System.DBNull.Value)
			{
				d.mo_codpf = Convert.ToString( rd["mo_codpf"]);
			}
			if (rd["mo_dtvaldb"]!=System.DBNull.Value)
			{
				d.mo_dtvaldb = Convert.ToDateTime( rd["mo_dtvaldb"]);
			}
			if (rd["mo_oqvers"]!=System.DBNull.Value)
			{
				d.mo_oqvers = Convert.ToInt32( rd["mo_oqvers"]);
			}
			if (rd["mo_codtpro"]!=System.DBNull.Value)
			{
				d.mo_codtpro = Convert.ToInt16( rd["mo_codtpro"]);
			}
			if (rd["mo_autoriz"] != System.DBNull.Value)
			{
				d.mo_autoriz = Convert.ToString( rd["mo_autoriz"]);
			}
			if (rd["mo_datini"]!=System.DBNull.Value)
			{
				d.mo_datini = Convert.ToDateTime( rd["mo_datini"]);
			}
			if (rd["mo_datfin"]!=System.DBNull.Value)
			{
				d.mo_datfin = Convert.ToDateTime( rd["mo_datfin"]);
			}
			if (rd["mo_tctaglia"] != System.DBNull.Value)
			{
				d.mo_tctaglia = Convert.ToString( rd["mo_tctaglia"]);
			}
			if (rd["mo_tcindtagl"]!=System.DBNull.Value)
			{
				d.mo_tcindtagl = Convert.ToInt16( rd["mo_tcindtagl"]);
			}
			// Marks the object as read from the table, so a later Save on it runs UPDATE instead
			// of INSERT.
			d.IsNew = false;
			return d;
		}

    /// <summary>
    /// Reads every row with no WHERE or ORDER BY, so row order is whatever SQL Server returns. Each
    /// row goes through GetByReaderRow via GetByDataReader on the default connection.
    /// </summary>
    public static DB.movord_Collection GetAllCollection()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM movord ");
			return GetByDataReader(cmd);
		}

    public static DB.movord_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// Column names cannot be sent as SQL parameters, so ColsOrder is concatenated into the
			// ORDER BY clause. It passes through VerificaColsOrder first, and a failing input
			// raises ArgumentException before any connection is opened.
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM movord ORDER BY " + VerificaColsOrder(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}

    /// <summary>
    /// Returns a DataTable straight from TnetSql.ExecuteReader. The rows are not passed through
    /// GetByReaderRow, so NULL columns stay DBNull and no constructor defaults are applied.
    /// </summary>
    public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM movord");
		}

    public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Same ORDER BY check as GetAllCollection_Ord, with the result as a DataTable instead
			// of objects.
			return TnetSql.ExecuteReader("SELECT * FROM movord ORDER BY " + VerificaColsOrder(ColsOrder) + " ");
		}

		/// <summary>
		/// Verifica che la lista di colonne per l'ordinamento contenga solo nomi di colonna, virgole e parole chiave.
		/// </summary>
    private static string VerificaColsOrder(string ColsOrder)
		{
			// A null or empty ColsOrder skips the pattern and is returned unchanged. Any other
			// text must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, compared case-insensitively, or
			// an ArgumentException naming the rejected text is thrown.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
			}
			// The string is returned as given, not rebuilt, so the SQL receives exactly the text
			// that passed the pattern.
			return ColsOrder;
		}

    /// <summary>
    /// Runs a caller-built SELECT on a new connection from TnetSql.ConnectionString and maps each
    /// row with GetByReaderRow, so the command must return every movord column. The command's
    /// Connection property is overwritten, so any connection already set on it is ignored. An empty
    /// result gives an empty collection, not null.
    /// </summary>
    public static DB.movord_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			DB.movord_Collection d = new movord_Collection();
            // The using block disposes the connection even if Open throws. The Close and Dispose
            // in the finally below repeat that on the other paths, and SqlConnection accepts being
            // disposed more than once.
            using (System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString))
            {
                System.Data.SqlClient.SqlDataReader rd = null;
                // cn.Open sits outside the try, so a failure to connect propagates as the original
                // SqlException, unwrapped, and the using block still disposes the connection.
                cmd.Connection = cn;
                cn.Open();
                // Ensures the paging total is read only once, from the first row.
                bool first = true;
                try
                {
                    // ExecuteReader is inside the try, so errors while executing or reading are
                    // wrapped by the catch blocks below.
                    rd = cmd.ExecuteReader();
                    while (rd.Read())
                    {
                        if (first == true)
                        {
                            first = false;
                            // When the query adds a totaleRigheQuery column, its value on the
                            // first row fills TotaleRighePerPaginazione. The direct (int) cast
                            // needs a boxed int, so a missing column or a bigint value throws, and
                            // the empty catch leaves the total untouched. For example, COUNT(*)
                            // OVER () AS totaleRigheQuery over 250 matching rows gives 250 even
                            // when only 20 rows are fetched.
                            try { d.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                            catch {; }
                        }
                        // Each row becomes a separate object with IsNew false, added in reader
                        // order.
                        d.Add(GetByReaderRow(rd));
                    }
                }
                catch (System.Data.SqlClient.SqlException sqlexc) { throw new Exception(sqlexc.Message, sqlexc); }
                catch (System.Exception exc) { throw new Exception(exc.Message, exc); }
                finally
                {
                    // Both catch blocks above rethrow a plain Exception carrying the same message,
                    // with the original as InnerException, so callers that want the SqlException
                    // must look at InnerException. The reader is closed before the connection
                    // because an open reader keeps the connection busy.
                    if (rd != null && rd.IsClosed == false) rd.Close();
                    cn.Close();
                    cn.Dispose();
                }
            }
			// The objects need no open reader, since every value was converted into a field during
			// the loop.
			return d;
		}

    /// <summary>
    /// Looks up one row by its full six-part key on the default database. The parameters are typed
    /// object and are handed unchanged to movord_Query, one AddWhereUguale call per key column.
    /// </summary>
    public static DB.movord GetByPk(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, object par_mo_riga)
		{
			DB.movord_Query q = new movord_Query();
			q.AddWhereUguale("codditt", par_codditt);
			q.AddWhereUguale("mo_tipork", par_mo_tipork);
			q.AddWhereUguale("mo_anno", par_mo_anno);
			q.AddWhereUguale("mo_serie", par_mo_serie);
			q.AddWhereUguale("mo_numord", par_mo_numord);
			q.AddWhereUguale("mo_riga", par_mo_riga);
			// GetCollection here takes no database name, so it uses the default connection.
			DB.movord_Collection d = q.GetCollection();
			// Returns the first element when rows come back and null when none match. Any further
			// rows are dropped.
			if (d.Count > 0 )
			{
				return d[0];
			}
			return null;
		}
		#endregion

		#region commandi
		/// <summary>
		/// Adds one parameter per data field, 115 in all, each named after its column with an @
		/// prefix; every field except _IsNew is included. GetInsertCommand uses all of them.
		/// GetUpdateCommand uses the six key parameters in its WHERE clause and the rest in SET. A
		/// second call on the same command would add duplicate names, so each builder starts from a
		/// fresh SqlCommand.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter param;
			// Every field follows this pattern: null becomes DBNull.Value. A parameter whose Value
			// is null is not sent at all, while DBNull writes SQL NULL.
			if (_codditt == null) 
			{
				param = new System.Data.SqlClient.SqlParameter("@codditt",System.DBNull.Value);
			}
			else
			{
				param = new System.Data.SqlClient.SqlParameter("@codditt",_codditt);
			}
			// SqlDbType is set after construction and overrides the type inferred from the value;
			// in the DBNull case nothing could be inferred. Every string field uses VarChar except
			// mo_note.
			param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			System.Data.SqlClient.SqlParameter param2;
			if (_mo_tipork == null) 
			{
				param2 = new System.Data.SqlClient.SqlParameter("@mo_tipork",System.DBNull.Value);
			}
			else
			{
				param2 = new System.Data.SqlClient.SqlParameter("@mo_tipork",_mo_tipork);
			}
			param2.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param2);

			System.Data.SqlClient.SqlParameter param3;
			if (_mo_anno == null) 
			{
				param3 = new System.Data.SqlClient.SqlParameter("@mo_anno",System.DBNull.Value);
			}
			else
			{
				param3 = new System.Data.SqlClient.SqlParameter("@mo_anno",_mo_anno);
			}
			// Short fields go out as SmallInt and int fields as Int.
			param3.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param3);

			System.Data.SqlClient.SqlParameter param4;
			if (_mo_serie == null) 
			{
				param4 = new System.Data.SqlClient.SqlParameter("@mo_serie",System.DBNull.Value);
			}
			else
			{
				param4 = new System.Data.SqlClient.SqlParameter("@mo_serie",_mo_serie);
			}
			param4.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param4);

			System.Data.SqlClient.SqlParameter param5;
			if (_mo_numord == null) 
			{
				param5 = new System.Data.SqlClient.SqlParameter("@mo_numord",System.DBNull.Value);
			}
			else
			{
				param5 = new System.Data.SqlClient.SqlParameter("@mo_numord",_mo_numord);
			}
			param5.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param5);

			System.Data.SqlClient.SqlParameter param6;
			if (_mo_riga == null) 
			{
				param6 = new System.Data.SqlClient.SqlParameter("@mo_riga",System.DBNull.Value);
			}
			else
			{
				param6 = new System.Data.SqlClient.SqlParameter("@mo_riga",_mo_riga);
			}
			param6.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param6);

			System.Data.SqlClient.SqlParameter param7;
			if (_mo_codart == null) 
			{
				param7 = new System.Data.SqlClient.SqlParameter("@mo_codart",System.DBNull.Value);
			}
			else
			{
				param7 = new System.Data.SqlClient.SqlParameter("@mo_codart",_mo_codart);
			}
			param7.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param7);

			System.Data.SqlClient.SqlParameter param8;
			if (_mo_datcons == null) 
			{
				param8 = new System.Data.SqlClient.SqlParameter("@mo_datcons",System.DBNull.Value);
			}
			else
			{
				param8 = new System.Data.SqlClient.SqlParameter("@mo_datcons",_mo_datcons);
			}
			// Date fields go out as DateTime. SQL Server's datetime type starts in the year 1753,
			// so the constructor's 1900 default fits, while DateTime.MinValue from an NN_ date
			// property would be rejected.
			param8.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param8);

			System.Data.SqlClient.SqlParameter param9;
			if (_mo_magaz == null) 
			{
				param9 = new System.Data.SqlClient.SqlParameter("@mo_magaz",System.DBNull.Value);
			}
			else
			{
				param9 = new System.Data.SqlClient.SqlParameter("@mo_magaz",_mo_magaz);
			}
			param9.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param9);

			System.Data.SqlClient.SqlParameter param10;
			if (_mo_magaz2 == null) 
			{
				param10 = new System.Data.SqlClient.SqlParameter("@mo_magaz2",System.DBNull.Value);
			}
			else
			{
				param10 = new System.Data.SqlClient.SqlParameter("@mo_magaz2",_mo_magaz2);
			}
			// Decimal-typed quantities, counts, discounts and commission rates, such as mo_magaz2,
			// go out as Float, so each decimal becomes the nearest double on the way. Prices and
			// monetary values, such as mo_prezzo, go out as Decimal instead.
			param10.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param10);

			System.Data.SqlClient.SqlParameter param11;
			if (_mo_unmis == null) 
			{
				param11 = new System.Data.SqlClient.SqlParameter("@mo_unmis",System.DBNull.Value);
			}
			else
			{
				param11 = new System.Data.SqlClient.SqlParameter("@mo_unmis",_mo_unmis);
			}
			param11.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param11);

			System.Data.SqlClient.SqlParameter param12;
			if (_mo_descr == null) 
			{
				param12 = new System.Data.SqlClient.SqlParameter("@mo_descr",System.DBNull.Value);
			}
			else
			{
				param12 = new System.Data.SqlClient.SqlParameter("@mo_descr",_mo_descr);
			}
			param12.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param12);

			System.Data.SqlClient.SqlParameter param13;
			if (_mo_colli == null) 
			{
				param13 = new System.Data.SqlClient.SqlParameter("@mo_colli",System.DBNull.Value);
			}
			else
			{
				param13 = new System.Data.SqlClient.SqlParameter("@mo_colli",_mo_colli);
			}
			param13.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param13);

			System.Data.SqlClient.SqlParameter param14;
			if (_mo_coleva == null) 
			{
				param14 = new System.Data.SqlClient.SqlParameter("@mo_coleva",System.DBNull.Value);
			}
			else
			{
				param14 = new System.Data.SqlClient.SqlParameter("@mo_coleva",_mo_coleva);
			}
			param14.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param14);

			System.Data.SqlClient.SqlParameter param15;
			if (_mo_quant == null) 
			{
				param15 = new System.Data.SqlClient.SqlParameter("@mo_quant",System.DBNull.Value);
			}
			else
			{
				param15 = new System.Data.SqlClient.SqlParameter("@mo_quant",_mo_quant);
			}
			param15.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param15);

			System.Data.SqlClient.SqlParameter param16;
			if (_mo_quaeva == null) 
			{
				param16 = new System.Data.SqlClient.SqlParameter("@mo_quaeva",System.DBNull.Value);
			}
			else
			{
				param16 = new System.Data.SqlClient.SqlParameter("@mo_quaeva",_mo_quaeva);
			}
			param16.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param16);

			System.Data.SqlClient.SqlParameter param17;
			if (_mo_flevas == null) 
			{
				param17 = new System.Data.SqlClient.SqlParameter("@mo_flevas",System.DBNull.Value);
			}
			else
			{
				param17 = new System.Data.SqlClient.SqlParameter("@mo_flevas",_mo_flevas);
			}
			param17.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param17);

			System.Data.SqlClient.SqlParameter param18;
			if (_mo_colpre == null) 
			{
				param18 = new System.Data.SqlClient.SqlParameter("@mo_colpre",System.DBNull.Value);
			}
			else
			{
				param18 = new System.Data.SqlClient.SqlParameter("@mo_colpre",_mo_colpre);
			}
			param18.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param18);

			System.Data.SqlClient.SqlParameter param19;
			if (_mo_quapre == null) 
			{
				param19 = new System.Data.SqlClient.SqlParameter("@mo_quapre",System.DBNull.Value);
			}
			else
			{
				param19 = new System.Data.SqlClient.SqlParameter("@mo_quapre",_mo_quapre);
			}
			param19.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param19);

			System.Data.SqlClient.SqlParameter param20;
			if (_mo_flevapre == null) 
			{
				param20 = new System.Data.SqlClient.SqlParameter("@mo_flevapre",System.DBNull.Value);
			}
			else
			{
				param20 = new System.Data.SqlClient.SqlParameter("@mo_flevapre",_mo_flevapre);
			}
			param20.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param20);

			System.Data.SqlClient.SqlParameter param21;
			if (_mo_prezzo == null) 
			{
				param21 = new System.Data.SqlClient.SqlParameter("@mo_prezzo",System.DBNull.Value);
			}
			else
			{
				param21 = new System.Data.SqlClient.SqlParameter("@mo_prezzo",_mo_prezzo);
			}
			// mo_prezzo is one of the fields sent as Decimal rather than Float.
			param21.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param21);

			System.Data.SqlClient.SqlParameter param22;
			if (_mo_scont1 == null) 
			{
				param22 = new System.Data.SqlClient.SqlParameter("@mo_scont1",System.DBNull.Value);
			}
			else
			{
				param22 = new System.Data.SqlClient.SqlParameter("@mo_scont1",_mo_scont1);
			}
			param22.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param22);

			System.Data.SqlClient.SqlParameter param23;
			if (_mo_scont2 == null) 
			{
				param23 = new System.Data.SqlClient.SqlParameter("@mo_scont2",System.DBNull.Value);
			}
			else
			{
				param23 = new System.Data.SqlClient.SqlParameter("@mo_scont2",_mo_scont2);
			}
			param23.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param23);

			System.Data.SqlClient.SqlParameter param24;
			if (_mo_scont3 == null) 
			{
				param24 = new System.Data.SqlClient.SqlParameter("@mo_scont3",System.DBNull.Value);
			}
			else
			{
				param24 = new System.Data.SqlClient.SqlParameter("@mo_scont3",_mo_scont3);
			}
			param24.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param24);

			System.Data.SqlClient.SqlParameter param25;
			if (_mo_provv == null) 
			{
				param25 = new System.Data.SqlClient.SqlParameter("@mo_provv",System.DBNull.Value);
			}
			else
			{
				param25 = new System.Data.SqlClient.SqlParameter("@mo_provv",_mo_provv);
			}
			param25.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param25);

			System.Data.SqlClient.SqlParameter param26;
			if (_mo_codiva == null) 
			{
				param26 = new System.Data.SqlClient.SqlParameter("@mo_codiva",System.DBNull.Value);
			}
			else
			{
				param26 = new System.Data.SqlClient.SqlParameter("@mo_codiva",_mo_codiva);
			}
			param26.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param26);

			System.Data.SqlClient.SqlParameter param27;
			if (_mo_preziva == null) 
			{
				param27 = new System.Data.SqlClient.SqlParameter("@mo_preziva",System.DBNull.Value);
			}
			else
			{
				param27 = new System.Data.SqlClient.SqlParameter("@mo_preziva",_mo_preziva);
			}
			param27.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param27);

			System.Data.SqlClient.SqlParameter param28;
			if (_mo_prezvalc == null) 
			{
				param28 = new System.Data.SqlClient.SqlParameter("@mo_prezvalc",System.DBNull.Value);
			}
			else
			{
				param28 = new System.Data.SqlClient.SqlParameter("@mo_prezvalc",_mo_prezvalc);
			}
			param28.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param28);

			System.Data.SqlClient.SqlParameter param29;
			if (_mo_commen == null) 
			{
				param29 = new System.Data.SqlClient.SqlParameter("@mo_commen",System.DBNull.Value);
			}
			else
			{
				param29 = new System.Data.SqlClient.SqlParameter("@mo_commen",_mo_commen);
			}
			param29.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param29);

			System.Data.SqlClient.SqlParameter param30;
			if (_mo_note == null) 
			{
				param30 = new System.Data.SqlClient.SqlParameter("@mo_note",System.DBNull.Value);
			}
			else
			{
				param30 = new System.Data.SqlClient.SqlParameter("@mo_note",_mo_note);
			}
			// mo_note is the only field sent as Text. Verifica sets no limit for it, so its length
			// is left to the database.
			param30.SqlDbType = System.Data.SqlDbType.Text;
			cmd.Parameters.Add(param30);

			System.Data.SqlClient.SqlParameter param31;
			if (_mo_controp == null) 
			{
				param31 = new System.Data.SqlClient.SqlParameter("@mo_controp",System.DBNull.Value);
			}
			else
			{
				param31 = new System.Data.SqlClient.SqlParameter("@mo_controp",_mo_controp);
			}
			param31.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param31);

			System.Data.SqlClient.SqlParameter param32;
			if (_mo_stasino == null) 
			{
				param32 = new System.Data.SqlClient.SqlParameter("@mo_stasino",System.DBNull.Value);
			}
			else
			{
				param32 = new System.Data.SqlClient.SqlParameter("@mo_stasino",_mo_stasino);
			}
			param32.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param32);

			System.Data.SqlClient.SqlParameter param33;
			if (_mo_provv2 == null) 
			{
				param33 = new System.Data.SqlClient.SqlParameter("@mo_provv2",System.DBNull.Value);
			}
			else
			{
				param33 = new System.Data.SqlClient.SqlParameter("@mo_provv2",_mo_provv2);
			}
			param33.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param33);

			System.Data.SqlClient.SqlParameter param34;
			if (_mo_tiporkor == null) 
			{
				param34 = new System.Data.SqlClient.SqlParameter("@mo_tiporkor",System.DBNull.Value);
			}
			else
			{
				param34 = new System.Data.SqlClient.SqlParameter("@mo_tiporkor",_mo_tiporkor);
			}
			param34.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param34);

			System.Data.SqlClient.SqlParameter param35;
			if (_mo_annoor == null) 
			{
				param35 = new System.Data.SqlClient.SqlParameter("@mo_annoor",System.DBNull.Value);
			}
			else
			{
				param35 = new System.Data.SqlClient.SqlParameter("@mo_annoor",_mo_annoor);
			}
			param35.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param35);

			System.Data.SqlClient.SqlParameter param36;
			if (_mo_serieor == null) 
			{
				param36 = new System.Data.SqlClient.SqlParameter("@mo_serieor",System.DBNull.Value);
			}
			else
			{
				param36 = new System.Data.SqlClient.SqlParameter("@mo_serieor",_mo_serieor);
			}
			param36.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param36);

			System.Data.SqlClient.SqlParameter param37;
			if (_mo_numordor == null) 
			{
				param37 = new System.Data.SqlClient.SqlParameter("@mo_numordor",System.DBNull.Value);
			}
			else
			{
				param37 = new System.Data.SqlClient.SqlParameter("@mo_numordor",_mo_numordor);
			}
			param37.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param37);

			System.Data.SqlClient.SqlParameter param38;
			if (_mo_rigaor == null) 
			{
				param38 = new System.Data.SqlClient.SqlParameter("@mo_rigaor",System.DBNull.Value);
			}
			else
			{
				param38 = new System.Data.SqlClient.SqlParameter("@mo_rigaor",_mo_rigaor);
			}
			param38.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param38);

			System.Data.SqlClient.SqlParameter param39;
			if (_mo_prelist == null) 
			{
				param39 = new System.Data.SqlClient.SqlParameter("@mo_prelist",System.DBNull.Value);
			}
			else
			{
				param39 = new System.Data.SqlClient.SqlParameter("@mo_prelist",_mo_prelist);
			}
			param39.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param39);

			System.Data.SqlClient.SqlParameter param40;
			if (_mo_codcfam == null) 
			{
				param40 = new System.Data.SqlClient.SqlParameter("@mo_codcfam",System.DBNull.Value);
			}
			else
			{
				param40 = new System.Data.SqlClient.SqlParameter("@mo_codcfam",_mo_codcfam);
			}
			param40.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param40);

			System.Data.SqlClient.SqlParameter param41;
			if (_mo_commeca == null) 
			{
				param41 = new System.Data.SqlClient.SqlParameter("@mo_commeca",System.DBNull.Value);
			}
			else
			{
				param41 = new System.Data.SqlClient.SqlParameter("@mo_commeca",_mo_commeca);
			}
			param41.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param41);

			System.Data.SqlClient.SqlParameter param42;
			if (_mo_subcommeca == null) 
			{
				param42 = new System.Data.SqlClient.SqlParameter("@mo_subcommeca",System.DBNull.Value);
			}
			else
			{
				param42 = new System.Data.SqlClient.SqlParameter("@mo_subcommeca",_mo_subcommeca);
			}
			param42.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param42);

			System.Data.SqlClient.SqlParameter param43;
			if (_mo_valore == null) 
			{
				param43 = new System.Data.SqlClient.SqlParameter("@mo_valore",System.DBNull.Value);
			}
			else
			{
				param43 = new System.Data.SqlClient.SqlParameter("@mo_valore",_mo_valore);
			}
			param43.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param43);

			System.Data.SqlClient.SqlParameter param44;
			if (_mo_contocontr == null) 
			{
				param44 = new System.Data.SqlClient.SqlParameter("@mo_contocontr",System.DBNull.Value);
			}
			else
			{
				param44 = new System.Data.SqlClient.SqlParameter("@mo_contocontr",_mo_contocontr);
			}
			param44.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param44);

			System.Data.SqlClient.SqlParameter param45;
			if (_mo_codcena == null) 
			{
				param45 = new System.Data.SqlClient.SqlParameter("@mo_codcena",System.DBNull.Value);
			}
			else
			{
				param45 = new System.Data.SqlClient.SqlParameter("@mo_codcena",_mo_codcena);
			}
			param45.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param45);

			System.Data.SqlClient.SqlParameter param46;
			if (_mo_desint == null) 
			{
				param46 = new System.Data.SqlClient.SqlParameter("@mo_desint",System.DBNull.Value);
			}
			else
			{
				param46 = new System.Data.SqlClient.SqlParameter("@mo_desint",_mo_desint);
			}
			param46.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param46);

			System.Data.SqlClient.SqlParameter param47;
			if (_mo_codvuo == null) 
			{
				param47 = new System.Data.SqlClient.SqlParameter("@mo_codvuo",System.DBNull.Value);
			}
			else
			{
				param47 = new System.Data.SqlClient.SqlParameter("@mo_codvuo",_mo_codvuo);
			}
			param47.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param47);

			System.Data.SqlClient.SqlParameter param48;
			if (_mo_vprovv == null) 
			{
				param48 = new System.Data.SqlClient.SqlParameter("@mo_vprovv",System.DBNull.Value);
			}
			else
			{
				param48 = new System.Data.SqlClient.SqlParameter("@mo_vprovv",_mo_vprovv);
			}
			param48.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param48);

			System.Data.SqlClient.SqlParameter param49;
			if (_mo_vprovv2 == null) 
			{
				param49 = new System.Data.SqlClient.SqlParameter("@mo_vprovv2",System.DBNull.Value);
			}
			else
			{
				param49 = new System.Data.SqlClient.SqlParameter("@mo_vprovv2",_mo_vprovv2);
			}
			param49.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param49);

			System.Data.SqlClient.SqlParameter param50;
			if (_mo_ump == null) 
			{
				param50 = new System.Data.SqlClient.SqlParameter("@mo_ump",System.DBNull.Value);
			}
			else
			{
				param50 = new System.Data.SqlClient.SqlParameter("@mo_ump",_mo_ump);
			}
			param50.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param50);

			System.Data.SqlClient.SqlParameter param51;
			if (_mo_confermato == null) 
			{
				param51 = new System.Data.SqlClient.SqlParameter("@mo_confermato",System.DBNull.Value);
			}
			else
			{
				param51 = new System.Data.SqlClient.SqlParameter("@mo_confermato",_mo_confermato);
			}
			param51.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param51);

			System.Data.SqlClient.SqlParameter param52;
			if (_mo_lotto == null) 
			{
				param52 = new System.Data.SqlClient.SqlParameter("@mo_lotto",System.DBNull.Value);
			}
			else
			{
				param52 = new System.Data.SqlClient.SqlParameter("@mo_lotto",_mo_lotto);
			}
			param52.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param52);

			System.Data.SqlClient.SqlParameter param53;
			if (_mo_rilasciato == null) 
			{
				param53 = new System.Data.SqlClient.SqlParameter("@mo_rilasciato",System.DBNull.Value);
			}
			else
			{
				param53 = new System.Data.SqlClient.SqlParameter("@mo_rilasciato",_mo_rilasciato);
			}
			param53.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param53);

			System.Data.SqlClient.SqlParameter param54;
			if (_mo_aperto == null) 
			{
				param54 = new System.Data.SqlClient.SqlParameter("@mo_aperto",System.DBNull.Value);
			}
			else
			{
				param54 = new System.Data.SqlClient.SqlParameter("@mo_aperto",_mo_aperto);
			}
			param54.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param54);

			System.Data.SqlClient.SqlParameter param55;
			if (_mo_ricimp == null) 
			{
				param55 = new System.Data.SqlClient.SqlParameter("@mo_ricimp",System.DBNull.Value);
			}
			else
			{
				param55 = new System.Data.SqlClient.SqlParameter("@mo_ricimp",_mo_ricimp);
			}
			param55.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param55);

			System.Data.SqlClient.SqlParameter param56;
			if (_mo_datconsor == null) 
			{
				param56 = new System.Data.SqlClient.SqlParameter("@mo_datconsor",System.DBNull.Value);
			}
			else
			{
				param56 = new System.Data.SqlClient.SqlParameter("@mo_datconsor",_mo_datconsor);
			}
			param56.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param56);

			System.Data.SqlClient.SqlParameter param57;
			if (_mo_codclie == null) 
			{
				param57 = new System.Data.SqlClient.SqlParameter("@mo_codclie",System.DBNull.Value);
			}
			else
			{
				param57 = new System.Data.SqlClient.SqlParameter("@mo_codclie",_mo_codclie);
			}
			param57.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param57);

			System.Data.SqlClient.SqlParameter param58;
			if (_mo_misura1 == null) 
			{
				param58 = new System.Data.SqlClient.SqlParameter("@mo_misura1",System.DBNull.Value);
			}
			else
			{
				param58 = new System.Data.SqlClient.SqlParameter("@mo_misura1",_mo_misura1);
			}
			param58.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param58);

			System.Data.SqlClient.SqlParameter param59;
			if (_mo_misura2 == null) 
			{
				param59 = new System.Data.SqlClient.SqlParameter("@mo_misura2",System.DBNull.Value);
			}
			else
			{
				param59 = new System.Data.SqlClient.SqlParameter("@mo_misura2",_mo_misura2);
			}
			param59.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param59);

			System.Data.SqlClient.SqlParameter param60;
			if (_mo_misura3 == null) 
			{
				param60 = new System.Data.SqlClient.SqlParameter("@mo_misura3",System.DBNull.Value);
			}
			else
			{
				param60 = new System.Data.SqlClient.SqlParameter("@mo_misura3",_mo_misura3);
			}
			param60.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param60);

			System.Data.SqlClient.SqlParameter param61;
			if (_mo_ultagg == null) 
			{
				param61 = new System.Data.SqlClient.SqlParameter("@mo_ultagg",System.DBNull.Value);
			}
			else
			{
				param61 = new System.Data.SqlClient.SqlParameter("@mo_ultagg",_mo_ultagg);
			}
			param61.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param61);

			System.Data.SqlClient.SqlParameter param62;
			if (_mo_perqta == null) 
			{
				param62 = new System.Data.SqlClient.SqlParameter("@mo_perqta",System.DBNull.Value);
			}
			else
			{
				param62 = new System.Data.SqlClient.SqlParameter("@mo_perqta",_mo_perqta);
			}
			// mo_perqta goes out as Float; its constructor default of 1 is exact as a double.
			param62.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param62);

			System.Data.SqlClient.SqlParameter param63;
			if (_mo_flkit == null) 
			{
				param63 = new System.Data.SqlClient.SqlParameter("@mo_flkit",System.DBNull.Value);
			}
			else
			{
				param63 = new System.Data.SqlClient.SqlParameter("@mo_flkit",_mo_flkit);
			}
			param63.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param63);

			System.Data.SqlClient.SqlParameter param64;
			if (_mo_ktriga == null) 
			{
				param64 = new System.Data.SqlClient.SqlParameter("@mo_ktriga",System.DBNull.Value);
			}
			else
			{
				param64 = new System.Data.SqlClient.SqlParameter("@mo_ktriga",_mo_ktriga);
			}
			param64.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param64);

			System.Data.SqlClient.SqlParameter param65;
			if (_mo_prezivav == null) 
			{
				param65 = new System.Data.SqlClient.SqlParameter("@mo_prezivav",System.DBNull.Value);
			}
			else
			{
				param65 = new System.Data.SqlClient.SqlParameter("@mo_prezivav",_mo_prezivav);
			}
			param65.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param65);

			System.Data.SqlClient.SqlParameter param66;
			if (_mo_valorev == null) 
			{
				param66 = new System.Data.SqlClient.SqlParameter("@mo_valorev",System.DBNull.Value);
			}
			else
			{
				param66 = new System.Data.SqlClient.SqlParameter("@mo_valorev",_mo_valorev);
			}
			param66.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param66);

			System.Data.SqlClient.SqlParameter param67;
			if (_mo_valoremm == null) 
			{
				param67 = new System.Data.SqlClient.SqlParameter("@mo_valoremm",System.DBNull.Value);
			}
			else
			{
				param67 = new System.Data.SqlClient.SqlParameter("@mo_valoremm",_mo_valoremm);
			}
			param67.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param67);

			System.Data.SqlClient.SqlParameter param68;
			if (_mo_scont4 == null) 
			{
				param68 = new System.Data.SqlClient.SqlParameter("@mo_scont4",System.DBNull.Value);
			}
			else
			{
				param68 = new System.Data.SqlClient.SqlParameter("@mo_scont4",_mo_scont4);
			}
			param68.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param68);

			System.Data.SqlClient.SqlParameter param69;
			if (_mo_scont5 == null) 
			{
				param69 = new System.Data.SqlClient.SqlParameter("@mo_scont5",System.DBNull.Value);
			}
			else
			{
				param69 = new System.Data.SqlClient.SqlParameter("@mo_scont5",_mo_scont5);
			}
			param69.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param69);

			System.Data.SqlClient.SqlParameter param70;
			if (_mo_scont6 == null) 
			{
				param70 = new System.Data.SqlClient.SqlParameter("@mo_scont6",System.DBNull.Value);
			}
			else
			{
				param70 = new System.Data.SqlClient.SqlParameter("@mo_scont6",_mo_scont6);
			}
			param70.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param70);

			System.Data.SqlClient.SqlParameter param71;
			if (_mo_oatipo == null) 
			{
				param71 = new System.Data.SqlClient.SqlParameter("@mo_oatipo",System.DBNull.Value);
			}
			else
			{
				param71 = new System.Data.SqlClient.SqlParameter("@mo_oatipo",_mo_oatipo);
			}
			param71.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param71);

			System.Data.SqlClient.SqlParameter param72;
			if (_mo_oaanno == null) 
			{
				param72 = new System.Data.SqlClient.SqlParameter("@mo_oaanno",System.DBNull.Value);
			}
			else
			{
				param72 = new System.Data.SqlClient.SqlParameter("@mo_oaanno",_mo_oaanno);
			}
			param72.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param72);

			System.Data.SqlClient.SqlParameter param73;
			if (_mo_oaserie == null) 
			{
				param73 = new System.Data.SqlClient.SqlParameter("@mo_oaserie",System.DBNull.Value);
			}
			else
			{
				param73 = new System.Data.SqlClient.SqlParameter("@mo_oaserie",_mo_oaserie);
			}
			param73.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param73);

			System.Data.SqlClient.SqlParameter param74;
			if (_mo_oanum == null) 
			{
				param74 = new System.Data.SqlClient.SqlParameter("@mo_oanum",System.DBNull.Value);
			}
			else
			{
				param74 = new System.Data.SqlClient.SqlParameter("@mo_oanum",_mo_oanum);
			}
			param74.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param74);

			System.Data.SqlClient.SqlParameter param75;
			if (_mo_oariga == null) 
			{
				param75 = new System.Data.SqlClient.SqlParameter("@mo_oariga",System.DBNull.Value);
			}
			else
			{
				param75 = new System.Data.SqlClient.SqlParameter("@mo_oariga",_mo_oariga);
			}
			param75.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param75);

			System.Data.SqlClient.SqlParameter param76;
			if (_mo_oaqtadis == null) 
			{
				param76 = new System.Data.SqlClient.SqlParameter("@mo_oaqtadis",System.DBNull.Value);
			}
			else
			{
				param76 = new System.Data.SqlClient.SqlParameter("@mo_oaqtadis",_mo_oaqtadis);
			}
			param76.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param76);

			System.Data.SqlClient.SqlParameter param77;
			if (_mo_oacoldis == null) 
			{
				param77 = new System.Data.SqlClient.SqlParameter("@mo_oacoldis",System.DBNull.Value);
			}
			else
			{
				param77 = new System.Data.SqlClient.SqlParameter("@mo_oacoldis",_mo_oacoldis);
			}
			param77.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param77);

			System.Data.SqlClient.SqlParameter param78;
			if (_mo_oavaldis == null) 
			{
				param78 = new System.Data.SqlClient.SqlParameter("@mo_oavaldis",System.DBNull.Value);
			}
			else
			{
				param78 = new System.Data.SqlClient.SqlParameter("@mo_oavaldis",_mo_oavaldis);
			}
			param78.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param78);

			System.Data.SqlClient.SqlParameter param79;
			if (_mo_oasalcon == null) 
			{
				param79 = new System.Data.SqlClient.SqlParameter("@mo_oasalcon",System.DBNull.Value);
			}
			else
			{
				param79 = new System.Data.SqlClient.SqlParameter("@mo_oasalcon",_mo_oasalcon);
			}
			param79.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param79);

			System.Data.SqlClient.SqlParameter param80;
			if (_mo_flelab == null) 
			{
				param80 = new System.Data.SqlClient.SqlParameter("@mo_flelab",System.DBNull.Value);
			}
			else
			{
				param80 = new System.Data.SqlClient.SqlParameter("@mo_flelab",_mo_flelab);
			}
			param80.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param80);

			System.Data.SqlClient.SqlParameter param81;
			if (_mo_flcom == null) 
			{
				param81 = new System.Data.SqlClient.SqlParameter("@mo_flcom",System.DBNull.Value);
			}
			else
			{
				param81 = new System.Data.SqlClient.SqlParameter("@mo_flcom",_mo_flcom);
			}
			param81.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param81);

			System.Data.SqlClient.SqlParameter param82;
			if (_mo_flprznet == null) 
			{
				param82 = new System.Data.SqlClient.SqlParameter("@mo_flprznet",System.DBNull.Value);
			}
			else
			{
				param82 = new System.Data.SqlClient.SqlParameter("@mo_flprznet",_mo_flprznet);
			}
			param82.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param82);

			System.Data.SqlClient.SqlParameter param83;
			if (_mo_flforf == null) 
			{
				param83 = new System.Data.SqlClient.SqlParameter("@mo_flforf",System.DBNull.Value);
			}
			else
			{
				param83 = new System.Data.SqlClient.SqlParameter("@mo_flforf",_mo_flforf);
			}
			param83.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param83);

			System.Data.SqlClient.SqlParameter param84;
			if (_mo_matric == null) 
			{
				param84 = new System.Data.SqlClient.SqlParameter("@mo_matric",System.DBNull.Value);
			}
			else
			{
				param84 = new System.Data.SqlClient.SqlParameter("@mo_matric",_mo_matric);
			}
			param84.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param84);

			System.Data.SqlClient.SqlParameter param85;
			if (_mo_verdb == null) 
			{
				param85 = new System.Data.SqlClient.SqlParameter("@mo_verdb",System.DBNull.Value);
			}
			else
			{
				param85 = new System.Data.SqlClient.SqlParameter("@mo_verdb",_mo_verdb);
			}
			param85.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param85);

			System.Data.SqlClient.SqlParameter param86;
			if (_mo_umprz == null) 
			{
				param86 = new System.Data.SqlClient.SqlParameter("@mo_umprz",System.DBNull.Value);
			}
			else
			{
				param86 = new System.Data.SqlClient.SqlParameter("@mo_umprz",_mo_umprz);
			}
			param86.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param86);

			System.Data.SqlClient.SqlParameter param87;
			if (_mo_qtap == null) 
			{
				param87 = new System.Data.SqlClient.SqlParameter("@mo_qtap",System.DBNull.Value);
			}
			else
			{
				param87 = new System.Data.SqlClient.SqlParameter("@mo_qtap",_mo_qtap);
			}
			param87.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param87);

			System.Data.SqlClient.SqlParameter param88;
			if (_mo_qtapeva == null) 
			{
				param88 = new System.Data.SqlClient.SqlParameter("@mo_qtapeva",System.DBNull.Value);
			}
			else
			{
				param88 = new System.Data.SqlClient.SqlParameter("@mo_qtapeva",_mo_qtapeva);
			}
			param88.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param88);

			System.Data.SqlClient.SqlParameter param89;
			if (_mo_qtappre == null) 
			{
				param89 = new System.Data.SqlClient.SqlParameter("@mo_qtappre",System.DBNull.Value);
			}
			else
			{
				param89 = new System.Data.SqlClient.SqlParameter("@mo_qtappre",_mo_qtappre);
			}
			param89.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param89);

			System.Data.SqlClient.SqlParameter param90;
			if (_mo_przp == null) 
			{
				param90 = new System.Data.SqlClient.SqlParameter("@mo_przp",System.DBNull.Value);
			}
			else
			{
				param90 = new System.Data.SqlClient.SqlParameter("@mo_przp",_mo_przp);
			}
			param90.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param90);

			System.Data.SqlClient.SqlParameter param91;
			if (_mo_przpval == null) 
			{
				param91 = new System.Data.SqlClient.SqlParameter("@mo_przpval",System.DBNull.Value);
			}
			else
			{
				param91 = new System.Data.SqlClient.SqlParameter("@mo_przpval",_mo_przpval);
			}
			param91.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param91);

			System.Data.SqlClient.SqlParameter param92;
			if (_mo_przpiva == null) 
			{
				param92 = new System.Data.SqlClient.SqlParameter("@mo_przpiva",System.DBNull.Value);
			}
			else
			{
				param92 = new System.Data.SqlClient.SqlParameter("@mo_przpiva",_mo_przpiva);
			}
			param92.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param92);

			System.Data.SqlClient.SqlParameter param93;
			if (_mo_oaqtapdis == null) 
			{
				param93 = new System.Data.SqlClient.SqlParameter("@mo_oaqtapdis",System.DBNull.Value);
			}
			else
			{
				param93 = new System.Data.SqlClient.SqlParameter("@mo_oaqtapdis",_mo_oaqtapdis);
			}
			param93.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param93);

			System.Data.SqlClient.SqlParameter param94;
			if (_mo_fase == null) 
			{
				param94 = new System.Data.SqlClient.SqlParameter("@mo_fase",System.DBNull.Value);
			}
			else
			{
				param94 = new System.Data.SqlClient.SqlParameter("@mo_fase",_mo_fase);
			}
			param94.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param94);

			System.Data.SqlClient.SqlParameter param95;
			if (_mo_codlavo == null) 
			{
				param95 = new System.Data.SqlClient.SqlParameter("@mo_codlavo",System.DBNull.Value);
			}
			else
			{
				param95 = new System.Data.SqlClient.SqlParameter("@mo_codlavo",_mo_codlavo);
			}
			param95.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param95);

			System.Data.SqlClient.SqlParameter param96;
			if (_mo_pmtaskid == null) 
			{
				param96 = new System.Data.SqlClient.SqlParameter("@mo_pmtaskid",System.DBNull.Value);
			}
			else
			{
				param96 = new System.Data.SqlClient.SqlParameter("@mo_pmtaskid",_mo_pmtaskid);
			}
			param96.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param96);

			System.Data.SqlClient.SqlParameter param97;
			if (_mo_pmsalcon == null) 
			{
				param97 = new System.Data.SqlClient.SqlParameter("@mo_pmsalcon",System.DBNull.Value);
			}
			else
			{
				param97 = new System.Data.SqlClient.SqlParameter("@mo_pmsalcon",_mo_pmsalcon);
			}
			param97.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param97);

			System.Data.SqlClient.SqlParameter param98;
			if (_mo_pmqtadis == null) 
			{
				param98 = new System.Data.SqlClient.SqlParameter("@mo_pmqtadis",System.DBNull.Value);
			}
			else
			{
				param98 = new System.Data.SqlClient.SqlParameter("@mo_pmqtadis",_mo_pmqtadis);
			}
			param98.SqlDbType = System.Data.SqlDbType.Float;
			cmd.Parameters.Add(param98);

			System.Data.SqlClient.SqlParameter param99;
			if (_mo_pmvaldis == null) 
			{
				param99 = new System.Data.SqlClient.SqlParameter("@mo_pmvaldis",System.DBNull.Value);
			}
			else
			{
				param99 = new System.Data.SqlClient.SqlParameter("@mo_pmvaldis",_mo_pmvaldis);
			}
			param99.SqlDbType = System.Data.SqlDbType.Decimal;
			cmd.Parameters.Add(param99);

			System.Data.SqlClient.SqlParameter param100;
			if (_mo_oqtipo == null) 
			{
				param100 = new System.Data.SqlClient.SqlParameter("@mo_oqtipo",System.DBNull.Value);
			}
			else
			{
				param100 = new System.Data.SqlClient.SqlParameter("@mo_oqtipo",_mo_oqtipo);
			}
			param100.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param100);

			System.Data.SqlClient.SqlParameter param101;
			if (_mo_oqanno == null) 
			{
				param101 = new System.Data.SqlClient.SqlParameter("@mo_oqanno",System.DBNull.Value);
			}
			else
			{
				param101 = new System.Data.SqlClient.SqlParameter("@mo_oqanno",_mo_oqanno);
			}
			param101.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param101);

			System.Data.SqlClient.SqlParameter param102;
			if (_mo_oqserie == null) 
			{
				param102 = new System.Data.SqlClient.SqlParameter("@mo_oqserie",System.DBNull.Value);
			}
			else
			{
				param102 = new System.Data.SqlClient.SqlParameter("@mo_oqserie",_mo_oqserie);
			}
			param102.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param102);

			System.Data.SqlClient.SqlParameter param103;
			if (_mo_oqnum == null) 
			{
				param103 = new System.Data.SqlClient.SqlParameter("@mo_oqnum",System.DBNull.Value);
			}
			else
			{
				param103 = new System.Data.SqlClient.SqlParameter("@mo_oqnum",_mo_oqnum);
			}
			param103.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param103);

			System.Data.SqlClient.SqlParameter param104;
			if (_mo_oqriga == null) 
			{
				param104 = new System.Data.SqlClient.SqlParameter("@mo_oqriga",System.DBNull.Value);
			}
			else
			{
				param104 = new System.Data.SqlClient.SqlParameter("@mo_oqriga",_mo_oqriga);
			}
			param104.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param104);

			System.Data.SqlClient.SqlParameter param105;
			if (_mo_oqsalcon == null) 
			{
				param105 = new System.Data.SqlClient.SqlParameter("@mo_oqsalcon",System.DBNull.Value);
			}
			else
			{
				param105 = new System.Data.SqlClient.SqlParameter("@mo_oqsalcon",_mo_oqsalcon);
			}
			param105.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param105);

			System.Data.SqlClient.SqlParameter param106;
			if (_mo_ubicaz == null) 
			{
				param106 = new System.Data.SqlClient.SqlParameter("@mo_ubicaz",System.DBNull.Value);
			}
			else
			{
				param106 = new System.Data.SqlClient.SqlParameter("@mo_ubicaz",_mo_ubicaz);
			}
			param106.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param106);

			System.Data.SqlClient.SqlParameter param107;
			if (_mo_codpf == null) 
			{
				param107 = new System.Data.SqlClient.SqlParameter("@mo_codpf",System.DBNull.Value);
			}
			else
			{
				param107 = new System.Data.SqlClient.SqlParameter("@mo_codpf",_mo_codpf);
			}
			param107.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param107);

			System.Data.SqlClient.SqlParameter param108;
			if (_mo_dtvaldb == null) 
			{
				param108 = new System.Data.SqlClient.SqlParameter("@mo_dtvaldb",System.DBNull.Value);
			}
			else
			{
				param108 = new System.Data.SqlClient.SqlParameter("@mo_dtvaldb",_mo_dtvaldb);
			}
			param108.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param108);

			System.Data.SqlClient.SqlParameter param109;
			if (_mo_oqvers == null) 
			{
				param109 = new System.Data.SqlClient.SqlParameter("@mo_oqvers",System.DBNull.Value);
			}
			else
			{
				param109 = new System.Data.SqlClient.SqlParameter("@mo_oqvers",_mo_oqvers);
			}
			param109.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param109);

			System.Data.SqlClient.SqlParameter param110;
			if (_mo_codtpro == null) 
			{
				param110 = new System.Data.SqlClient.SqlParameter("@mo_codtpro",System.DBNull.Value);
			}
			else
			{
				param110 = new System.Data.SqlClient.SqlParameter("@mo_codtpro",_mo_codtpro);
			}
			param110.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param110);

			System.Data.SqlClient.SqlParameter param111;
			if (_mo_autoriz == null) 
			{
				param111 = new System.Data.SqlClient.SqlParameter("@mo_autoriz",System.DBNull.Value);
			}
			else
			{
				param111 = new System.Data.SqlClient.SqlParameter("@mo_autoriz",_mo_autoriz);
			}
			param111.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param111);

			System.Data.SqlClient.SqlParameter param112;
			if (_mo_datini == null) 
			{
				param112 = new System.Data.SqlClient.SqlParameter("@mo_datini",System.DBNull.Value);
			}
			else
			{
				param112 = new System.Data.SqlClient.SqlParameter("@mo_datini",_mo_datini);
			}
			param112.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param112);

			System.Data.SqlClient.SqlParameter param113;
			if (_mo_datfin == null) 
			{
				param113 = new System.Data.SqlClient.SqlParameter("@mo_datfin",System.DBNull.Value);
			}
			else
			{
				param113 = new System.Data.SqlClient.SqlParameter("@mo_datfin",_mo_datfin);
			}
			param113.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(param113);

			System.Data.SqlClient.SqlParameter param114;
			if (_mo_tctaglia == null) 
			{
				param114 = new System.Data.SqlClient.SqlParameter("@mo_tctaglia",System.DBNull.Value);
			}
			else
			{
				param114 = new System.Data.SqlClient.SqlParameter("@mo_tctaglia",_mo_tctaglia);
			}
			param114.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param114);

			System.Data.SqlClient.SqlParameter param115;
			if (_mo_tcindtagl == null) 
			{
				param115 = new System.Data.SqlClient.SqlParameter("@mo_tcindtagl",System.DBNull.Value);
			}
			else
			{
				param115 = new System.Data.SqlClient.SqlParameter("@mo_tcindtagl",_mo_tcindtagl);
			}
			param115.SqlDbType = System.Data.SqlDbType.SmallInt;
			// SqlClient binds these parameters by name, not by position, so the order they are
			// added in does not matter. The names must match the INSERT and UPDATE text exactly.
			cmd.Parameters.Add(param115);
		}

		/// <summary>
		/// Restituisce un comando di tipo INSERT con i parametri valorizzati
		/// </summary>
		/// <returns>System.Data.SqlClient.SqlCommand</returns>
    public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			// Verifica runs first, so an over-length string throws before any command is built.
			// The returned command has no Connection: Insert hands it to TnetSql.ExecuteNonQuery,
			// and other callers must attach a connection themselves.
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			// The column list and VALUES list use the parameter names from AddParameters. Adding a
			// column means touching the field list, the constructor if it needs a default,
			// GetByReaderRow, AddParameters, both SQL strings, Columns, and Verifica and GetLength
			// for strings.
			cmd.CommandText = "INSERT INTO movord(codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_datcons, mo_magaz, mo_magaz2, mo_unmis, mo_descr, mo_colli, mo_coleva, mo_quant, mo_quaeva, mo_flevas, mo_colpre, mo_quapre, mo_flevapre, mo_prezzo, mo_scont1, mo_scont2, mo_scont3, mo_provv, mo_codiva, mo_preziva, mo_prezvalc, mo_commen, mo_note, mo_controp, mo_stasino, mo_provv2, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, mo_rigaor, mo_prelist, mo_codcfam, mo_commeca, mo_subcommeca, mo_valore, mo_contocontr, mo_codcena, mo_desint, mo_codvuo, mo_vprovv, mo_vprovv2, mo_ump, mo_confermato, mo_lotto, mo_rilasciato, mo_aperto, mo_ricimp, mo_datconsor, mo_codclie, mo_misura1, mo_misura2, mo_misura3, mo_ultagg, mo_perqta, mo_flkit, mo_ktriga, mo_prezivav, mo_valorev, mo_valoremm, mo_scont4, mo_scont5, mo_scont6, mo_oatipo, mo_oaanno, mo_oaserie, mo_oanum, mo_oariga, mo_oaqtadis, mo_oacoldis, mo_oavaldis, mo_oasalcon, mo_flelab, mo_flcom, mo_flprznet, mo_flforf, mo_matric, mo_verdb, mo_umprz, mo_qtap, mo_qtapeva, mo_qtappre, mo_przp, mo_przpval, mo_przpiva, mo_oaqtapdis, mo_fase, mo_codlavo, mo_pmtaskid, mo_pmsalcon, mo_pmqtadis, mo_pmvaldis, mo_oqtipo, mo_oqanno, mo_oqserie, mo_oqnum, mo_oqriga, mo_oqsalcon, mo_ubicaz, mo_codpf, mo_dtvaldb, mo_oqvers, mo_codtpro, mo_autoriz, mo_datini, mo_datfin, mo_tctaglia, mo_tcindtagl) VALUES (@codditt, @mo_tipork, @mo_anno, @mo_serie, @mo_numord, @mo_riga, @mo_codart, @mo_datcons, @mo_magaz, @mo_magaz2, @mo_unmis, @mo_descr, @mo_colli, @mo_coleva, @mo_quant, @mo_quaeva, @mo_flevas, @mo_colpre, @mo_quapre, @mo_flevapre, @mo_prezzo, @mo_scont1, @mo_scont2, @mo_scont3, @mo_provv, @mo_codiva, @mo_preziva, @mo_prezvalc, @mo_commen, @mo_note, @mo_controp, @mo_stasino, @mo_provv2, @mo_tiporkor, @mo_annoor, @mo_serieor, @mo_numordor, @mo_rigaor, @mo_prelist, @mo_codcfam, @mo_commeca, @mo_subcommeca, @mo_valore, @mo_contocontr, @mo_codcena, @mo_desint, @mo_codvuo, @mo_vprovv, @mo_vprovv2, @mo_ump, @mo_confermato, @mo_lotto, @mo_rilasciato, @mo_aperto, @mo_ricimp, @mo_datconsor, @mo_codclie, @mo_misura1, @mo_misura2, @mo_misura3, @mo_ultagg, @mo_perqta, @mo_flkit, @mo_ktriga, @mo_prezivav, @mo_valorev, @mo_valoremm, @mo_scont4, @mo_scont5, @mo_scont6, @mo_oatipo, @mo_oaanno, @mo_oaserie, @mo_oanum, @mo_oariga, @mo_oaqtadis, @mo_oacoldis, @mo_oavaldis, @mo_oasalcon, @mo_flelab, @mo_flcom, @mo_flprznet, @mo_flforf, @mo_matric, @mo_verdb, @mo_umprz, @mo_qtap, @mo_qtapeva, @mo_qtappre, @mo_przp, @mo_przpval, @mo_przpiva, @mo_oaqtapdis, @mo_fase, @mo_codlavo, @mo_pmtaskid, @mo_pmsalcon, @mo_pmqtadis, @mo_pmvaldis, @mo_oqtipo, @mo_oqanno, @mo_oqserie, @mo_oqnum, @mo_oqriga, @mo_oqsalcon, @mo_ubicaz, @mo_codpf, @mo_dtvaldb, @mo_oqvers, @mo_codtpro, @mo_autoriz, @mo_datini, @mo_datfin, @mo_tctaglia, @mo_tcindtagl)";
			return cmd;
		}
		/// <summary>
		/// Esegue il comando di tipo INSERT (metodo GetInsertCommand) valorizzando i parametri con i valori dei campi
		/// </summary>
		/// <returns>intero con il numero di record inseriti</returns>
		public int Insert()
		{
			// Builds and runs the INSERT in one step and passes back whatever
			// TnetSql.ExecuteNonQuery returns. IsNew stays true afterwards.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Restituisce un comando di tipo UPDATE con i parametri valorizzati
		/// </summary>
		/// <returns>System.Data.SqlClient.SqlCommand</returns>
    public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			// Uses the same Verifica check and parameter set as the insert; only the SQL text
			// differs.
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			// Key columns appear only in the WHERE clause, never in SET. The row updated is
			// therefore the one matching the object's current key, and changing a key property
			// before Update targets a different row. A null key field becomes a NULL parameter,
			// and codditt = NULL matches no row under standard NULL comparison.
			cmd.CommandText = "UPDATE movord SET mo_codart = @mo_codart,mo_datcons = @mo_datcons,mo_magaz = @mo_magaz,mo_magaz2 = @mo_magaz2,mo_unmis = @mo_unmis,mo_descr = @mo_descr,mo_colli = @mo_colli,mo_coleva = @mo_coleva,mo_quant = @mo_quant,mo_quaeva = @mo_quaeva,mo_flevas = @mo_flevas,mo_colpre = @mo_colpre,mo_quapre = @mo_quapre,mo_flevapre = @mo_flevapre,mo_prezzo = @mo_prezzo,mo_scont1 = @mo_scont1,mo_scont2 = @mo_scont2,mo_scont3 = @mo_scont3,mo_provv = @mo_provv,mo_codiva = @mo_codiva,mo_preziva = @mo_preziva,mo_prezvalc = @mo_prezvalc,mo_commen = @mo_commen,mo_note = @mo_note,mo_controp = @mo_controp,mo_stasino = @mo_stasino,mo_provv2 = @mo_provv2,mo_tiporkor = @mo_tiporkor,mo_annoor = @mo_annoor,mo_serieor = @mo_serieor,mo_numordor = @mo_numordor,mo_rigaor = @mo_rigaor,mo_prelist = @mo_prelist,mo_codcfam = @mo_codcfam,mo_commeca = @mo_commeca,mo_subcommeca = @mo_subcommeca,mo_valore = @mo_valore,mo_contocontr = @mo_contocontr,mo_codcena = @mo_codcena,mo_desint = @mo_desint,mo_codvuo = @mo_codvuo,mo_vprovv = @mo_vprovv,mo_vprovv2 = @mo_vprovv2,mo_ump = @mo_ump,mo_confermato = @mo_confermato,mo_lotto = @mo_lotto,mo_rilasciato = @mo_rilasciato,mo_aperto = @mo_aperto,mo_ricimp = @mo_ricimp,mo_datconsor = @mo_datconsor,mo_codclie = @mo_codclie,mo_misura1 = @mo_misura1,mo_misura2 = @mo_misura2,mo_misura3 = @mo_misura3,mo_ultagg = @mo_ultagg,mo_perqta = @mo_perqta,mo_flkit = @mo_flkit,mo_ktriga = @mo_ktriga,mo_prezivav = @mo_prezivav,mo_valorev = @mo_valorev,mo_valoremm = @mo_valoremm,mo_scont4 = @mo_scont4,mo_scont5 = @mo_scont5,mo_scont6 = @mo_scont6,mo_oatipo = @mo_oatipo,mo_oaanno = @mo_oaanno,mo_oaserie = @mo_oaserie,mo_oanum = @mo_oanum,mo_oariga = @mo_oariga,mo_oaqtadis = @mo_oaqtadis,mo_oacoldis = @mo_oacoldis,mo_oavaldis = @mo_oavaldis,mo_oasalcon = @mo_oasalcon,mo_flelab = @mo_flelab,mo_flcom = @mo_flcom,mo_flprznet = @mo_flprznet,mo_flforf = @mo_flforf,mo_matric = @mo_matric,mo_verdb = @mo_verdb,mo_umprz = @mo_umprz,mo_qtap = @mo_qtap,mo_qtapeva = @mo_qtapeva,mo_qtappre = @mo_qtappre,mo_przp = @mo_przp,mo_przpval = @mo_przpval,mo_przpiva = @mo_przpiva,mo_oaqtapdis = @mo_oaqtapdis,mo_fase = @mo_fase,mo_codlavo = @mo_codlavo,mo_pmtaskid = @mo_pmtaskid,mo_pmsalcon = @mo_pmsalcon,mo_pmqtadis = @mo_pmqtadis,mo_pmvaldis = @mo_pmvaldis,mo_oqtipo = @mo_oqtipo,mo_oqanno = @mo_oqanno,mo_oqserie = @mo_oqserie,mo_oqnum = @mo_oqnum,mo_oqriga = @mo_oqriga,mo_oqsalcon = @mo_oqsalcon,mo_ubicaz = @mo_ubicaz,mo_codpf = @mo_codpf,mo_dtvaldb = @mo_dtvaldb,mo_oqvers = @mo_oqvers,mo_codtpro = @mo_codtpro,mo_autoriz = @mo_autoriz,mo_datini = @mo_datini,mo_datfin = @mo_datfin,mo_tctaglia = @mo_tctaglia,mo_tcindtagl = @mo_tcindtagl WHERE codditt = @codditt AND mo_tipork = @mo_tipork AND mo_anno = @mo_anno AND mo_serie = @mo_serie AND mo_numord = @mo_numord AND mo_riga = @mo_riga";
			return cmd;
		}

		/// <summary>
		/// Esegue il comando di tipo UPDATE (metodo GetUpdateCommand) valorizzando i parametri con i valori dei campi
		/// </summary>
		/// <returns>intero con il numero di record tabella aggiornati</returns>
		public int Update()
		{
			// Passes back whatever TnetSql.ExecuteNonQuery returns for the command from
			// GetUpdateCommand.
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Restituisce un comando di tipo DELETE con i parametri valorizzati
		/// </summary>
		/// <returns>System.Data.SqlClient.SqlCommand</returns>
    public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			// Repeats the key-parameter code of AddParameters for the six key columns only, with
			// the same types. It does not call Verifica, so delete works even on an object whose
			// other fields would fail the length checks.
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter param;
			if (_codditt == null) 
			{
				param = new System.Data.SqlClient.SqlParameter("@codditt",System.DBNull.Value);
			}
			else
			{
				param = new System.Data.SqlClient.SqlParameter("@codditt",_codditt);
			}
			param.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			System.Data.SqlClient.SqlParameter param2;
			if (_mo_tipork == null) 
			{
				param2 = new System.Data.SqlClient.SqlParameter("@mo_tipork",System.DBNull.Value);
			}
			else
			{
				param2 = new System.Data.SqlClient.SqlParameter("@mo_tipork",_mo_tipork);
			}
			param2.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param2);
			System.Data.SqlClient.SqlParameter param3;
			if (_mo_anno == null) 
			{
				param3 = new System.Data.SqlClient.SqlParameter("@mo_anno",System.DBNull.Value);
			}
			else
			{
				param3 = new System.Data.SqlClient.SqlParameter("@mo_anno",_mo_anno);
			}
			param3.SqlDbType = System.Data.SqlDbType.SmallInt;
			cmd.Parameters.Add(param3);
			System.Data.SqlClient.SqlParameter param4;
			if (_mo_serie == null) 
			{
				param4 = new System.Data.SqlClient.SqlParameter("@mo_serie",System.DBNull.Value);
			}
			else
			{
				param4 = new System.Data.SqlClient.SqlParameter("@mo_serie",_mo_serie);
			}
			param4.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param4);
			System.Data.SqlClient.SqlParameter param5;
			if (_mo_numord == null) 
			{
				param5 = new System.Data.SqlClient.SqlParameter("@mo_numord",System.DBNull.Value);
			}
			else
			{
				param5 = new System.Data.SqlClient.SqlParameter("@mo_numord",_mo_numord);
			}
			param5.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param5);
			System.Data.SqlClient.SqlParameter param6;
			if (_mo_riga == null) 
			{
				param6 = new System.Data.SqlClient.SqlParameter("@mo_riga",System.DBNull.Value);
			}
			else
			{
				param6 = new System.Data.SqlClient.SqlParameter("@mo_riga",_mo_riga);
			}
			param6.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param6);
			// Only rows whose six key columns all equal the object's values are removed. A null
			// key part matches nothing.
			cmd.CommandText = "DELETE movord WHERE codditt = @codditt AND mo_tipork = @mo_tipork AND mo_anno = @mo_anno AND mo_serie = @mo_serie AND mo_numord = @mo_numord AND mo_riga = @mo_riga";
			return cmd;
		}

		/// <summary>
		/// Esegue il comando di tipo DELETE (metodo GetDeleteCommand) valorizzando i parametri con i valori dei campi
		/// </summary>
		/// <returns>intero con il numero di record tabella  eliminati</returns>
		public int Delete()
		{
			// Runs the DELETE. The object keeps its values and its IsNew flag, so a later Save on
			// a read object runs UPDATE against a row that is no longer there.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
	
		/// <summary>
		/// Esegue il comando di tipo INSERT se il campo IsNew è true, se è false esegue il comando di tipo UPDATE
		/// </summary>
		public void Save()
		{
			// Chooses on IsNew alone and never changes it, so calling Save twice on a new object
			// issues two INSERTs with the same key unless the caller sets IsNew to false in
			// between. The return values of Insert and Update are discarded.
			if (IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}

		/// <summary>
		/// Restituisce il comando di tipo INSERT se il campo IsNew è true, se è false restituisce il comando di tipo UPDATE.
		/// </summary>
		/// <returns>System.Data.SqlClient.SqlCommand</returns>
    public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			// Makes the same choice as Save, but returns the command unexecuted and with no
			// Connection. Running it, and any transaction around it, is left to the caller.
			if (IsNew)
			{
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}
		#endregion

		#region Verifica

		/// <summary>
		/// Verifica la correttezza del contenuto dell'oggetto prima dell'inserimento e dell'aggiornamento.
		/// </summary>
		/// <summary>
		/// Verifica la presenza dei dati obbligatori non nulli e la lunghezza massima delle stringe rispetto alla tabella del DB.
		/// </summary>
		private void Verifica()
		{
			// Compares string lengths only, against the limits GetLength lists; numeric and date
			// fields are not examined. Null and empty strings skip each check. For example, a
			// 13-character codditt throws and a 12-character one passes. The first failing field
			// stops the method with a plain Exception, so later fields are not reported.
			if (! string.IsNullOrEmpty(_codditt) && _codditt.Length > 12)
			{
				throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_tipork) && _mo_tipork.Length > 1)
			{
				throw new Exception("Campo mo_tipork: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_serie) && _mo_serie.Length > 1)
			{
				throw new Exception("Campo mo_serie: la lunghezza eccede i 1 caratteri consentiti");
			}
			// mo_codart allows 18 characters, so the constructor's single-space default passes.
			if (! string.IsNullOrEmpty(_mo_codart) && _mo_codart.Length > 18)
			{
				throw new Exception("Campo mo_codart: la lunghezza eccede i 18 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_unmis) && _mo_unmis.Length > 3)
			{
				throw new Exception("Campo mo_unmis: la lunghezza eccede i 3 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_descr) && _mo_descr.Length > 40)
			{
				throw new Exception("Campo mo_descr: la lunghezza eccede i 40 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flevas) && _mo_flevas.Length > 1)
			{
				throw new Exception("Campo mo_flevas: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flevapre) && _mo_flevapre.Length > 1)
			{
				throw new Exception("Campo mo_flevapre: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_stasino) && _mo_stasino.Length > 1)
			{
				throw new Exception("Campo mo_stasino: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_tiporkor) && _mo_tiporkor.Length > 1)
			{
				throw new Exception("Campo mo_tiporkor: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_serieor) && _mo_serieor.Length > 1)
			{
				throw new Exception("Campo mo_serieor: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_codcfam) && _mo_codcfam.Length > 4)
			{
				throw new Exception("Campo mo_codcfam: la lunghezza eccede i 4 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_subcommeca) && _mo_subcommeca.Length > 2)
			{
				throw new Exception("Campo mo_subcommeca: la lunghezza eccede i 2 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_desint) && _mo_desint.Length > 40)
			{
				throw new Exception("Campo mo_desint: la lunghezza eccede i 40 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_ump) && _mo_ump.Length > 3)
			{
				throw new Exception("Campo mo_ump: la lunghezza eccede i 3 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_confermato) && _mo_confermato.Length > 1)
			{
				throw new Exception("Campo mo_confermato: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_rilasciato) && _mo_rilasciato.Length > 1)
			{
				throw new Exception("Campo mo_rilasciato: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_aperto) && _mo_aperto.Length > 1)
			{
				throw new Exception("Campo mo_aperto: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_ricimp) && _mo_ricimp.Length > 1)
			{
				throw new Exception("Campo mo_ricimp: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flkit) && _mo_flkit.Length > 1)
			{
				throw new Exception("Campo mo_flkit: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oatipo) && _mo_oatipo.Length > 1)
			{
				throw new Exception("Campo mo_oatipo: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oaserie) && _mo_oaserie.Length > 1)
			{
				throw new Exception("Campo mo_oaserie: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oasalcon) && _mo_oasalcon.Length > 1)
			{
				throw new Exception("Campo mo_oasalcon: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flelab) && _mo_flelab.Length > 1)
			{
				throw new Exception("Campo mo_flelab: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flcom) && _mo_flcom.Length > 1)
			{
				throw new Exception("Campo mo_flcom: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flprznet) && _mo_flprznet.Length > 1)
			{
				throw new Exception("Campo mo_flprznet: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_flforf) && _mo_flforf.Length > 1)
			{
				throw new Exception("Campo mo_flforf: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_matric) && _mo_matric.Length > 30)
			{
				throw new Exception("Campo mo_matric: la lunghezza eccede i 30 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_umprz) && _mo_umprz.Length > 3)
			{
				throw new Exception("Campo mo_umprz: la lunghezza eccede i 3 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_pmsalcon) && _mo_pmsalcon.Length > 1)
			{
				throw new Exception("Campo mo_pmsalcon: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oqtipo) && _mo_oqtipo.Length > 1)
			{
				throw new Exception("Campo mo_oqtipo: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oqserie) && _mo_oqserie.Length > 1)
			{
				throw new Exception("Campo mo_oqserie: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_oqsalcon) && _mo_oqsalcon.Length > 1)
			{
				throw new Exception("Campo mo_oqsalcon: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_ubicaz) && _mo_ubicaz.Length > 18)
			{
				throw new Exception("Campo mo_ubicaz: la lunghezza eccede i 18 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_codpf) && _mo_codpf.Length > 18)
			{
				throw new Exception("Campo mo_codpf: la lunghezza eccede i 18 caratteri consentiti");
			}
			if (! string.IsNullOrEmpty(_mo_autoriz) && _mo_autoriz.Length > 1)
			{
				throw new Exception("Campo mo_autoriz: la lunghezza eccede i 1 caratteri consentiti");
			}
			// Nothing ties these limits to the values in GetLength, so the two lists must be
			// changed together.
			if (! string.IsNullOrEmpty(_mo_tctaglia) && _mo_tctaglia.Length > 5)
			{
				throw new Exception("Campo mo_tctaglia: la lunghezza eccede i 5 caratteri consentiti");
			}
		}

		/// <summary>
		/// Restituisce la lunghezza massima di un campo delle DB, -1 se non viene trovato.
		/// </summary>
		/// <param name="campo">Nome del campo del DB di cui trovare la lunghezza</param>
		/// <returns>lunghezza max campo</returns>
        public static int GetLength(string campo)
		{
			// Returns the limits Verifica enforces, looked up by exact, case-sensitive column
			// name. Any name not listed, including every numeric and date column and mo_note,
			// gives -1. For example, "mo_codart" gives 18, "MO_CODART" gives -1 and "mo_anno"
			// gives -1. The Columns constants give the exact spellings.
			if(campo == "codditt")
			{
				return 12;
			}
			if(campo == "mo_tipork")
			{
				return 1;
			}
			if(campo == "mo_serie")
			{
				return 1;
			}
			if(campo == "mo_codart")
			{
				return 18;
			}
			if(campo == "mo_unmis")
			{
				return 3;
			}
			if(campo == "mo_descr")
			{
				return 40;
			}
			if(campo == "mo_flevas")
			{
				return 1;
			}
			if(campo == "mo_flevapre")
			{
				return 1;
			}
			if(campo == "mo_stasino")
			{
				return 1;
			}
			if(campo == "mo_tiporkor")
			{
				return 1;
			}
			if(campo == "mo_serieor")
			{
				return 1;
			}
			if(campo == "mo_codcfam")
			{
				return 4;
			}
			if(campo == "mo_subcommeca")
			{
				return 2;
			}
			if(campo == "mo_desint")
			{
				return 40;
			}
			if(campo == "mo_ump")
			{
				return 3;
			}
			if(campo == "mo_confermato")
			{
				return 1;
			}
			if(campo == "mo_rilasciato")
			{
				return 1;
			}
			if(campo == "mo_aperto")
			{
				return 1;
			}
			if(campo == "mo_ricimp")
			{
				return 1;
			}
			if(campo == "mo_flkit")
			{
				return 1;
			}
			if(campo == "mo_oatipo")
			{
				return 1;
			}
			if(campo == "mo_oaserie")
			{
				return 1;
			}
			if(campo == "mo_oasalcon")
			{
				return 1;
			}
			if(campo == "mo_flelab")
			{
				return 1;
			}
			if(campo == "mo_flcom")
			{
				return 1;
			}
			if(campo == "mo_flprznet")
			{
				return 1;
			}
			if(campo == "mo_flforf")
			{
				return 1;
			}
			if(campo == "mo_matric")
			{
				return 30;
			}
			if(campo == "mo_umprz")
			{
				return 3;
			}
			if(campo == "mo_pmsalcon")
			{
				return 1;
			}
			if(campo == "mo_oqtipo")
			{
				return 1;
			}
			if(campo == "mo_oqserie")
			{
				return 1;
			}
			if(campo == "mo_oqsalcon")
			{
				return 1;
			}
			if(campo == "mo_ubicaz")
			{
				return 18;
			}
			if(campo == "mo_codpf")
			{
				return 18;
			}
			if(campo == "mo_autoriz")
			{
				return 1;
			}
			if(campo == "mo_tctaglia")
			{
				return 5;
			}
			// Il campo non esiste quindi viene tornato -1
			return -1;
		}
		#endregion

		///<summary>
		///Legge un record della tabella movord attraverso la chiave primaria in un DB alternativo.<br/>
		///Utilizzare la stringa "AZI_xxx" dove xxx equivale a codice azienda (codditt)
		///</summary>
		///<returns>Entita' letta dal database.</returns>
    public static DB.movord GetByPk(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, object par_mo_riga, string idDb)
		{
			// Same six-column lookup as the other GetByPk, but the query runs against the database
			// named by idDb. Returns the first match or null.
			DB.movord_Query q = new movord_Query();
			q.AddWhereUguale("codditt", par_codditt);
			q.AddWhereUguale("mo_tipork", par_mo_tipork);
			q.AddWhereUguale("mo_anno", par_mo_anno);
			q.AddWhereUguale("mo_serie", par_mo_serie);
			q.AddWhereUguale("mo_numord", par_mo_numord);
			q.AddWhereUguale("mo_riga", par_mo_riga);
			// GetCollection receives idDb here, which selects the alternative database instead of
			// the default one.
			DB.movord_Collection d = q.GetCollection(idDb);
			if (d.Count > 0 )
			{
				return d[0];
			}
			return null;
		}

    /// <summary>
    /// Filters on the first five key columns and leaves mo_riga free, so it returns every row of
    /// one order from the database named by idDb.
    /// </summary>
    public static DB.movord_Collection GetCollectionByPkOrdine(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, string idDb)
    {
      DB.movord_Query q = new movord_Query();
      q.AddWhereUguale("codditt", par_codditt);
      q.AddWhereUguale("mo_tipork", par_mo_tipork);
      q.AddWhereUguale("mo_anno", par_mo_anno);
      q.AddWhereUguale("mo_serie", par_mo_serie);
      q.AddWhereUguale("mo_numord", par_mo_numord);
      return  q.GetCollection(idDb);

    }

		///<summary>
		///Ritorna una collezione di entita' di tipo movord sulla base della stringa sql passata al metodo.<br/>
		///Utilizzare la stringa "AZI_xxx" dove xxx equivale a codice azienda (codditt)
		///</summary>
		///<returns>DB.movord_Collection</returns>
    public static DB.movord_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd, string idDb)
		{
			// Same as GetByDataReader(cmd) except for the connection string, which
			// TnetSql.GetScringaconnessioneDbAlternativo builds from idDb. The first-row paging
			// total, exception wrapping and cleanup work the same way.
			DB.movord_Collection d = new DB.movord_Collection();
            // Open is outside the try here too, so a connection failure to the alternative
            // database surfaces unwrapped.
            using (System.Data.SqlClient.SqlConnection cn = new System.Data.SqlClient.SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb)))
            {
                System.Data.SqlClient.SqlDataReader rd = null;
                cmd.Connection = cn;
                cn.Open();
                bool first = true;
                try
                {
                    rd = cmd.ExecuteReader();
                    while (rd.Read())
                    {
                        if (first == true)
                        {
                            first = false;
                            // As in the default-database version, a missing or non-int
                            // totaleRigheQuery is ignored.
                            try { d.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                            catch {; }
                        }
                        d.Add(GetByReaderRow(rd));
                    }
                }
                catch (System.Data.SqlClient.SqlException sqlexc) { throw new Exception(sqlexc.Message, sqlexc); }
                catch (System.Exception exc) { throw new Exception(exc.Message, exc); }
                finally
                {
                    if (rd != null && rd.IsClosed == false) rd.Close();
                    cn.Close();
                    cn.Dispose();
                }
            }
			return d;
		}

    /// <summary>
    /// Restituisce la lista distinta di codici articoli di un contratto
    /// </summary>
    public static DataTable GetDistinctArticoliByContratti(object par_codditt, object par_nnr_numContr, string idDb)
    {
      // Reads from NNMOVCTRA, not movord. Returns the distinct article codes of one contract
      // together with codditt, as a DataTable rather than movord objects.
      string sql = @"SELECT DISTINCT codditt, nnr_codart AS nnr_codart 
                    FROM NNMOVCTRA
                    WHERE codditt=@codditt
                    
                        AND nnr_numContr=@nnr_numContr";
      SqlCommand cmd = new SqlCommand() { CommandText = sql };
      // The parameter types are fixed here, VarChar for the company code and Int for the contract
      // number. SqlClient converts the object arguments to them when the command runs, so a value
      // that cannot convert fails at execution.
      cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
      cmd.Parameters.Add("@nnr_numContr", System.Data.SqlDbType.Int).Value = par_nnr_numContr;

      // ExecuteReaderBus receives idDb, so this query and the order-level ones below run on the
      // alternative database chosen by the caller.
      return TnetSql.ExecuteReaderBus(cmd, idDb);
    }

    /// <summary>
    /// Restituisce la lista distinta di codici articoli di un ordine
    /// </summary>
    public static DataTable GetDistinctArticoli(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
    {
      // Distinct article codes of one order, renamed ec_codart in the result, so code reading the
      // DataTable must use that column name rather than mo_codart.
      string sql = @"SELECT DISTINCT codditt, mo_codart AS ec_codart 
                    FROM movord
                    WHERE codditt=@codditt
                        AND mo_tipork=@mo_tipork
                        AND mo_anno=@mo_anno
                        AND mo_serie=@mo_serie
                        AND mo_numord=@mo_numord";
      SqlCommand cmd = new SqlCommand() { CommandText = sql };
      cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
      cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
      // @mo_anno is declared Int here although AddParameters sends mo_anno as SmallInt; SQL Server
      // compares the two types without loss.
      cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
      cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
      cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;

      return TnetSql.ExecuteReaderBus(cmd, idDb);
    }

    public static DataTable GetDistinctCommesse(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
    {
      // Distinct mo_commeca values of one order, returned as ec_commeca. Rows holding 0, the
      // constructor default, are left out, and so are NULLs, because NULL <> 0 is not true. An
      // order whose rows all hold 0 therefore gives an empty table.
      string sql = @"SELECT DISTINCT codditt, mo_commeca AS ec_commeca 
                        FROM movord
                        WHERE codditt=@codditt
                            AND mo_tipork=@mo_tipork
                            AND mo_anno=@mo_anno
                            AND mo_serie=@mo_serie
                            AND mo_numord=@mo_numord
                            AND mo_commeca<>0";
      SqlCommand cmd = new SqlCommand() { CommandText = sql };
      cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
      cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
      cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
      cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
      cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;

      return TnetSql.ExecuteReaderBus(cmd, idDb);
    }

    public static DataTable GetDistinctCentri(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
    {
      // Same shape as GetDistinctCommesse, for mo_codcena returned as ec_codcena. Zero and NULL
      // values are excluded the same way.
      string sql = @"SELECT DISTINCT codditt, mo_codcena AS ec_codcena
                        FROM movord
                        WHERE codditt=@codditt
                            AND mo_tipork=@mo_tipork
                            AND mo_anno=@mo_anno
                            AND mo_serie=@mo_serie
                            AND mo_numord=@mo_numord
                            AND mo_codcena<>0";
      SqlCommand cmd = new SqlCommand() { CommandText = sql };
      cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
      cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
      cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
      cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
      cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;

      return TnetSql.ExecuteReaderBus(cmd, idDb);
    }

    /// <summary>
    /// Riporta le righe dell'ordine indicato.
    /// </summary>
    public static DataTable GetRighe(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, string idDb)
    {
      // Returns every column of every row of one order as a DataTable from the idDb database.
      // DISTINCT drops only rows identical in every column, so rows that differ in mo_riga are
      // never merged. NULL columns stay DBNull with no constructor defaults, and there is no ORDER
      // BY to fix the row order.
      string sql = @"SELECT DISTINCT * 
                    FROM movord
                    WHERE codditt=@codditt
                        AND mo_tipork=@mo_tipork
                        AND mo_anno=@mo_anno
                        AND mo_serie=@mo_serie
                        AND mo_numord=@mo_numord";
      SqlCommand cmd = new SqlCommand() { CommandText = sql };
      cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
      cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
      cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
      cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
      cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;

      return TnetSql.ExecuteReaderBus(cmd, idDb);
    }

		#region definizioni struct per nomi colonne
		///<summary>
		///Questa struttura reppresenta i nomi di tutte le colonne per poterli utilizzare nelle query
		///</summary>
		///<remarks>
		///Questa struttura e' utile per i casi in cui si deve creare una query dinamica con parti da parametrizzare
		///</remarks>
		public struct Columns
		{
			/// <summary>
			/// Holds the column names as compile-time constants, the same strings used by
			/// GetByReaderRow, AddParameters and the SQL text. They suit dynamic query parts such
			/// as the ColsOrder argument or GetLength, where a misspelled literal would only show
			/// up at run time.
			/// </summary>
			public const string codditt = "codditt";
			public const string mo_tipork = "mo_tipork";
			public const string mo_anno = "mo_anno";
			public const string mo_serie = "mo_serie";
			public const string mo_numord = "mo_numord";
			public const string mo_riga = "mo_riga";
			public const string mo_codart = "mo_codart";
			public const string mo_datcons = "mo_datcons";
			public const string mo_magaz = "mo_magaz";
			public const string mo_magaz2 = "mo_magaz2";
			public const string mo_unmis = "mo_unmis";
			public const string mo_descr = "mo_descr";
			public const string mo_colli = "mo_colli";
			public const string mo_coleva = "mo_coleva";
			public const string mo_quant = "mo_quant";
			public const string mo_quaeva = "mo_quaeva";
			public const string mo_flevas = "mo_flevas";
			public const string mo_colpre = "mo_colpre";
			public const string mo_quapre = "mo_quapre";
			public const string mo_flevapre = "mo_flevapre";
			public const string mo_prezzo = "mo_prezzo";
			public const string mo_scont1 = "mo_scont1";
			public const string mo_scont2 = "mo_scont2";
			public const string mo_scont3 = "mo_scont3";
			public const string mo_provv = "mo_provv";
			public const string mo_codiva = "mo_codiva";
			public const string mo_preziva = "mo_preziva";
			public const string mo_prezvalc = "mo_prezvalc";
			public const string mo_commen = "mo_commen";
			public const string mo_note = "mo_note";
			public const string mo_controp = "mo_controp";
			public const string mo_stasino = "mo_stasino";
			public const string mo_provv2 = "mo_provv2";
			public const string mo_tiporkor = "mo_tiporkor";
			public const string mo_annoor = "mo_annoor";
			public const string mo_serieor = "mo_serieor";
			public const string mo_numordor = "mo_numordor";
			public const string mo_rigaor = "mo_rigaor";
			public const string mo_prelist = "mo_prelist";
			public const string mo_codcfam = "mo_codcfam";
			public const string mo_commeca = "mo_commeca";
			public const string mo_subcommeca = "mo_subcommeca";
			public const string mo_valore = "mo_valore";
			public const string mo_contocontr = "mo_contocontr";
			public const string mo_codcena = "mo_codcena";
			public const string mo_desint = "mo_desint";
			public const string mo_codvuo = "mo_codvuo";
			public const string mo_vprovv = "mo_vprovv";
			public const string mo_vprovv2 = "mo_vprovv2";
			public const string mo_ump = "mo_ump";
			public const string mo_confermato = "mo_confermato";
			public const string mo_lotto = "mo_lotto";
			public const string mo_rilasciato = "mo_rilasciato";
			public const string mo_aperto = "mo_aperto";
			public const string mo_ricimp = "mo_ricimp";
			public const string mo_datconsor = "mo_datconsor";
			public const string mo_codclie = "mo_codclie";
			public const string mo_misura1 = "mo_misura1";
			public const string mo_misura2 = "mo_misura2";
			public const string mo_misura3 = "mo_misura3";
			public const string mo_ultagg = "mo_ultagg";
			public const string mo_perqta = "mo_perqta";
			public const string mo_flkit = "mo_flkit";
			public const string mo_ktriga = "mo_ktriga";
			public const string mo_prezivav = "mo_prezivav";
			public const string mo_valorev = "mo_valorev";
			public const string mo_valoremm = "mo_valoremm";
			public const string mo_scont4 = "mo_scont4";
			public const string mo_scont5 = "mo_scont5";
			public const string mo_scont6 = "mo_scont6";
			public const string mo_oatipo = "mo_oatipo";
			public const string mo_oaanno = "mo_oaanno";
			public const string mo_oaserie = "mo_oaserie";
			public const string mo_oanum = "mo_oanum";
			public const string mo_oariga = "mo_oariga";
			public const string mo_oaqtadis = "mo_oaqtadis";
			public const string mo_oacoldis = "mo_oacoldis";
			public const string mo_oavaldis = "mo_oavaldis";
			public const string mo_oasalcon = "mo_oasalcon";
			public const string mo_flelab = "mo_flelab";
			public const string mo_flcom = "mo_flcom";
			public const string mo_flprznet = "mo_flprznet";
			public const string mo_flforf = "mo_flforf";
			public const string mo_matric = "mo_matric";
			public const string mo_verdb = "mo_verdb";
			public const string mo_umprz = "mo_umprz";
			public const string mo_qtap = "mo_qtap";
			public const string mo_qtapeva = "mo_qtapeva";
			public const string mo_qtappre = "mo_qtappre";
			public const string mo_przp = "mo_przp";
			public const string mo_przpval = "mo_przpval";
			public const string mo_przpiva = "mo_przpiva";
			public const string mo_oaqtapdis = "mo_oaqtapdis";
			public const string mo_fase = "mo_fase";
			public const string mo_codlavo = "mo_codlavo";
			public const string mo_pmtaskid = "mo_pmtaskid";
			public const string mo_pmsalcon = "mo_pmsalcon";
			public const string mo_pmqtadis = "mo_pmqtadis";
			public const string mo_pmvaldis = "mo_pmvaldis";
			public const string mo_oqtipo = "mo_oqtipo";
			public const string mo_oqanno = "mo_oqanno";
			public const string mo_oqserie = "mo_oqserie";
			public const string mo_oqnum = "mo_oqnum";
			public const string mo_oqriga = "mo_oqriga";
			public const string mo_oqsalcon = "mo_oqsalcon";
			public const string mo_ubicaz = "mo_ubicaz";
			public const string mo_codpf = "mo_codpf";
			public const string mo_dtvaldb = "mo_dtvaldb";
			public const string mo_oqvers = "mo_oqvers";
			public const string mo_codtpro = "mo_codtpro";
			public const string mo_autoriz = "mo_autoriz";
			public const string mo_datini = "mo_datini";
			public const string mo_datfin = "mo_datfin";
			public const string mo_tctaglia = "mo_tctaglia";
			public const string mo_tcindtagl = "mo_tcindtagl";
		}

		///<summary>
		///Questa struct rappresenta i nomi di tutte le colonne di tipo stringa che non corrispondono all'effettivo nome di nessuna colonna nella tabella. Questi campi vengono utilizzati per la formattazione sul DB di determinati tipi di dato.
		///</summary>
		public struct ColumnsFix
		{
			/// <summary>
			/// Names of the *_Str properties. GetByReaderRow never reads them and AddParameters
			/// never sends them, since each one only reformats the matching DateTime field.
			/// </summary>
			public const string mo_datcons_Str = "mo_datcons_Str";
			public const string mo_datconsor_Str = "mo_datconsor_Str";
			public const string mo_ultagg_Str = "mo_ultagg_Str";
			public const string mo_dtvaldb_Str = "mo_dtvaldb_Str";
			public const string mo_datini_Str = "mo_datini_Str";
			public const string mo_datfin_Str = "mo_datfin_Str";
		}
		#endregion

	}
}
