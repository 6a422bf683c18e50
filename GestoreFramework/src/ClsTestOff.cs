/*
 * Holds one database row as a plain object with one property per column, and copies values between
 * it and the DB.testoff record type used for data access. The static lookups GetByPk and
 * GetAllCollection fetch DB.testoff records and turn each into a new ClsTestOff through
 * ValorizzaClasseByDB; ValorizzaRecord copies in the opposite direction. Both lookups report any
 * exception through ClsGestioneMessaggi.GeneraErrore and then return null, so a null result can
 * mean either no data or a failure. CRM_Offerte_Lead reads td_codlead for one key from the
 * database of the business company set in ClsFramework, returning a bool and filling an out value
 * and a ref message.
 */
using System;
using System.Data.SqlClient;

using Utility;

using GestoreMessaggi;

namespace GestoreFramework
{
	/// <summary>
	/// Classe di tipo Dominio/Entity che mappa una tabella del database
	/// Rappresenta una riga della tabella ma anche lo stesso tipo della tabella.
	/// Lo potete utilizzare come tipo di una variabile, d un campo di un'altra classe, di un parametro di una funzione
	/// </summary>
	public class ClsTestOff : GestoreFramework.Cls_Base
	{
		#region Variabili statiche

		// Variabili da utilizzare nelle chiamate statiche al generatore di messaggi
		public static System.Object senderStatico;
		/// <summary>
		/// Class name passed with the function name to GetChiamante; the result labels the error
		/// messages raised in GetByPk and GetAllCollection.
		/// </summary>
		const string NomeClasse = "ClsTestOff";

		#endregion

		#region Variabili private

		/// <summary>
		/// One backing field per column, mirrored one to one by ValorizzaRecord and
		/// ValorizzaClasseByDB. Nullable value types keep a missing column value apart from 0 or
		/// DateTime.MinValue. codditt, td_tipork, td_anno, td_serie, td_numord and td_vers are the
		/// six values GetByPk takes as its key.
		/// </summary>
		private string _codditt;
		private System.Nullable<int> _td_codlead;
		private string _td_tipork;
		private System.Nullable<short> _td_anno;
		private string _td_serie;
		private System.Nullable<int> _td_numord;
		private System.Nullable<int> _td_vers;
		private System.Nullable<int> _td_codoppo;
		private System.Nullable<DateTime> _td_datord;
		private string _td_riferim;
		private string _td_ca;
		private string _td_oggetto;
		private System.Nullable<int> _td_opinc;
		private System.Nullable<short> _td_tipobf;
		private System.Nullable<DateTime> _td_datcons;
		private System.Nullable<short> _td_consggconf;
		private string _td_desconsx;
		private System.Nullable<short> _td_codpaga;
		private string _td_despagax;
		private System.Nullable<short> _td_validgg;
		private string _td_modfatt;
		private string _td_modresa;
		private string _td_modsped;
		private string _td_modinst;
		private string _td_modalt1;
		private string _td_modalt2;
		private System.Nullable<short> _td_codagen;
		private System.Nullable<short> _td_listino;
		private System.Nullable<decimal> _td_scont1;
		private System.Nullable<decimal> _td_scont2;
		private System.Nullable<decimal> _td_scopag;
		private System.Nullable<decimal> _td_bolli;
		private System.Nullable<decimal> _td_speinc;
		private System.Nullable<decimal> _td_speacc;
		private System.Nullable<decimal> _td_speaccv;
		private System.Nullable<short> _td_valuta;
		private System.Nullable<decimal> _td_cambio;
		private string _td_scorpo;
		private string _td_note;
		private string _td_flevas;
		private string _td_flstam;
		private string _td_confermato;
		private string _td_rilasciato;
		private string _td_opevas;
		private System.Nullable<DateTime> _td_datevas;
		private System.Nullable<DateTime> _td_datconf;
		private string _td_oprila;
		private System.Nullable<DateTime> _td_datrila;
		private string _td_porto;
		private System.Nullable<int> _td_conto;
		private System.Nullable<int> _td_coddest;
		private System.Nullable<int> _td_coddest2;
		private System.Nullable<short> _td_codese;
		private System.Nullable<short> _td_codagen2;
		private string _td_flspinc;
		private string _td_flboll;
		private System.Nullable<decimal> _td_abbuono;
		private System.Nullable<decimal> _td_totomag;
		private System.Nullable<decimal> _td_totdoc;
		private System.Nullable<decimal> _td_totdocv;
		private System.Nullable<decimal> _td_totmerce;
		private System.Nullable<decimal> _td_totmercev;
		private System.Nullable<decimal> _td_totlordo;
		private System.Nullable<decimal> _td_totlordov;
		private System.Nullable<int> _td_abi;
		private System.Nullable<int> _td_cab;
		private string _td_banc1;
		private string _td_banc2;
		private System.Nullable<DateTime> _td_ultagg;
		private System.Nullable<decimal> _td_bolliv;
		private System.Nullable<decimal> _td_speincv;
		private System.Nullable<decimal> _td_abbuonov;
		private System.Nullable<decimal> _td_totomagv;
		private System.Nullable<int> _td_ccambiati;
		private System.Nullable<decimal> _td_speimb;
		private System.Nullable<decimal> _td_speimbv;
		private string _td_opnome;
		private string _td_codcfam;
		private string _td_pathfile1;
		private string _td_pathfile2;
		private string _td_pathfilefin;
		private System.Nullable<int> _td_codcrac;
		private string _td_abband;
		private string _td_annull;
		private string _td_chiuso;
		private System.Nullable<int> _td_codchia;
		private string _td_clidatrasf;
		private System.Nullable<int> _td_codattp;
		private System.Nullable<int> _td_contfatt;
		private string _td_opnomeinc;

		#endregion

		#region Costruttori e distruttori

		/// <summary>
		/// Used by ValorizzaClasseByDB, so objects built from the database are created without a
		/// sender for Cls_Base.
		/// </summary>
		public  ClsTestOff() { } 
		/// <summary>
		/// Forwards the sender to Cls_Base; the rest of the object starts with every field null.
		/// </summary>
		public  ClsTestOff(System.Object senderPerGestore) : base(senderPerGestore) { } 

		#endregion

		#region Funzioni e variabili Get/Set all'interno delle properties

		/// <summary>
		/// Properties are plain pass-throughs with no validation, trimming or length checks; null
		/// strings and null values are stored exactly as given and reach the database record
		/// unchanged through ValorizzaRecord.
		/// </summary>
		public string codditt
		{
			get { return _codditt; }
			set { _codditt = value; }
		}//fine della proprietà codditt

		public System.Nullable<int> td_codlead
		{
			get { return _td_codlead; }
			set { _td_codlead = value; }
		}//fine della proprietà td_codlead

		public string td_tipork
		{
			get { return _td_tipork; }
			set { _td_tipork = value; }
		}//fine della proprietà td_tipork

		public System.Nullable<short> td_anno
		{
			get { return _td_anno; }
			set { _td_anno = value; }
		}//fine della proprietà td_anno

		public string td_serie
		{
			get { return _td_serie; }
			set { _td_serie = value; }
		}//fine della proprietà td_serie

		public System.Nullable<int> td_numord
		{
			get { return _td_numord; }
			set { _td_numord = value; }
		}//fine della proprietà td_numord

		public System.Nullable<int> td_vers
		{
			get { return _td_vers; }
			set { _td_vers = value; }
		}//fine della proprietà td_vers

		public System.Nullable<int> td_codoppo
		{
			get { return _td_codoppo; }
			set { _td_codoppo = value; }
		}//fine della proprietà td_codoppo

		public System.Nullable<DateTime> td_datord
		{
			get { return _td_datord; }
			set { _td_datord = value; }
		}//fine della proprietà td_datord
		/// <summary>
		/// String view over the same backing field as td_datord: reading formats through
		/// TnetConvert.ToDataString, and writing stores whatever TnetConvert.ToDatetimeOrNull
		/// returns. Setting either property changes what the other one reads, so binding both to
		/// input at once can overwrite one value with the other.
		/// </summary>
		public string td_datord_Str
		{
			get { return TnetConvert.ToDataString(_td_datord); }
			set { _td_datord = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_datord

		public string td_riferim
		{
			get { return _td_riferim; }
			set { _td_riferim = value; }
		}//fine della proprietà td_riferim

		public string td_ca
		{
			get { return _td_ca; }
			set { _td_ca = value; }
		}//fine della proprietà td_ca

		public string td_oggetto
		{
			get { return _td_oggetto; }
			set { _td_oggetto = value; }
		}//fine della proprietà td_oggetto

		public System.Nullable<int> td_opinc
		{
			get { return _td_opinc; }
			set { _td_opinc = value; }
		}//fine della proprietà td_opinc

		public System.Nullable<short> td_tipobf
		{
			get { return _td_tipobf; }
			set { _td_tipobf = value; }
		}//fine della proprietà td_tipobf

		public System.Nullable<DateTime> td_datcons
		{
			get { return _td_datcons; }
			set { _td_datcons = value; }
		}//fine della proprietà td_datcons
		/// <summary>
		/// Same string view as td_datord_Str, over _td_datcons, so it shares state with td_datcons.
		/// </summary>
		public string td_datcons_Str
		{
			get { return TnetConvert.ToDataString(_td_datcons); }
			set { _td_datcons = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_datcons

		public System.Nullable<short> td_consggconf
		{
			get { return _td_consggconf; }
			set { _td_consggconf = value; }
		}//fine della proprietà td_consggconf

		public string td_desconsx
		{
			get { return _td_desconsx; }
			set { _td_desconsx = value; }
		}//fine della proprietà td_desconsx

		public System.Nullable<short> td_codpaga
		{
			get { return _td_codpaga; }
			set { _td_codpaga = value; }
		}//fine della proprietà td_codpaga

		public string td_despagax
		{
			get { return _td_despagax; }
			set { _td_despagax = value; }
		}//fine della proprietà td_despagax

		public System.Nullable<short> td_validgg
		{
			get { return _td_validgg; }
			set { _td_validgg = value; }
		}//fine della proprietà td_validgg

		public string td_modfatt
		{
			get { return _td_modfatt; }
			set { _td_modfatt = value; }
		}//fine della proprietà td_modfatt

		public string td_modresa
		{
			get { return _td_modresa; }
			set { _td_modresa = value; }
		}//fine della proprietà td_modresa

		public string td_modsped
		{
			get { return _td_modsped; }
			set { _td_modsped = value; }
		}//fine della proprietà td_modsped

		public string td_modinst
		{
			get { return _td_modinst; }
			set { _td_modinst = value; }
		}//fine della proprietà td_modinst

		public string td_modalt1
		{
			get { return _td_modalt1; }
			set { _td_modalt1 = value; }
		}//fine della proprietà td_modalt1

		public string td_modalt2
		{
			get { return _td_modalt2; }
			set { _td_modalt2 = value; }
		}//fine della proprietà td_modalt2

		public System.Nullable<short> td_codagen
		{
			get { return _td_codagen; }
			set { _td_codagen = value; }
		}//fine della proprietà td_codagen

		public System.Nullable<short> td_listino
		{
			get { return _td_listino; }
			set { _td_listino = value; }
		}//fine della proprietà td_listino

		public System.Nullable<decimal> td_scont1
		{
			get { return _td_scont1; }
			set { _td_scont1 = value; }
		}//fine della proprietà td_scont1

		public System.Nullable<decimal> td_scont2
		{
			get { return _td_scont2; }
			set { _td_scont2 = value; }
		}//fine della proprietà td_scont2

		public System.Nullable<decimal> td_scopag
		{
			get { return _td_scopag; }
			set { _td_scopag = value; }
		}//fine della proprietà td_scopag

		public System.Nullable<decimal> td_bolli
		{
			get { return _td_bolli; }
			set { _td_bolli = value; }
		}//fine della proprietà td_bolli

		public System.Nullable<decimal> td_speinc
		{
			get { return _td_speinc; }
			set { _td_speinc = value; }
		}//fine della proprietà td_speinc

		public System.Nullable<decimal> td_speacc
		{
			get { return _td_speacc; }
			set { _td_speacc = value; }
		}//fine della proprietà td_speacc

		public System.Nullable<decimal> td_speaccv
		{
			get { return _td_speaccv; }
			set { _td_speaccv = value; }
		}//fine della proprietà td_speaccv

		public System.Nullable<short> td_valuta
		{
			get { return _td_valuta; }
			set { _td_valuta = value; }
		}//fine della proprietà td_valuta

		public System.Nullable<decimal> td_cambio
		{
			get { return _td_cambio; }
			set { _td_cambio = value; }
		}//fine della proprietà td_cambio

		public string td_scorpo
		{
			get { return _td_scorpo; }
			set { _td_scorpo = value; }
		}//fine della proprietà td_scorpo

		public string td_note
		{
			get { return _td_note; }
			set { _td_note = value; }
		}//fine della proprietà td_note

		public string td_flevas
		{
			get { return _td_flevas; }
			set { _td_flevas = value; }
		}//fine della proprietà td_flevas

		public string td_flstam
		{
			get { return _td_flstam; }
			set { _td_flstam = value; }
		}//fine della proprietà td_flstam

		public string td_confermato
		{
			get { return _td_confermato; }
			set { _td_confermato = value; }
		}//fine della proprietà td_confermato

		public string td_rilasciato
		{
			get { return _td_rilasciato; }
			set { _td_rilasciato = value; }
		}//fine della proprietà td_rilasciato

		public string td_opevas
		{
			get { return _td_opevas; }
			set { _td_opevas = value; }
		}//fine della proprietà td_opevas

		public System.Nullable<DateTime> td_datevas
		{
			get { return _td_datevas; }
			set { _td_datevas = value; }
		}//fine della proprietà td_datevas
		/// <summary>
		/// Same string view as td_datord_Str, over _td_datevas, so it shares state with td_datevas.
		/// </summary>
		public string td_datevas_Str
		{
			get { return TnetConvert.ToDataString(_td_datevas); }
			set { _td_datevas = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_datevas

		public System.Nullable<DateTime> td_datconf
		{
			get { return _td_datconf; }
			set { _td_datconf = value; }
		}//fine della proprietà td_datconf
		/// <summary>
		/// Same string view as td_datord_Str, over _td_datconf, so it shares state with td_datconf.
		/// </summary>
		public string td_datconf_Str
		{
			get { return TnetConvert.ToDataString(_td_datconf); }
			set { _td_datconf = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_datconf

		public string td_oprila
		{
			get { return _td_oprila; }
			set { _td_oprila = value; }
		}//fine della proprietà td_oprila

		public System.Nullable<DateTime> td_datrila
		{
			get { return _td_datrila; }
			set { _td_datrila = value; }
		}//fine della proprietà td_datrila
		/// <summary>
		/// Same string view as td_datord_Str, over _td_datrila, so it shares state with td_datrila.
		/// </summary>
		public string td_datrila_Str
		{
			get { return TnetConvert.ToDataString(_td_datrila); }
			set { _td_datrila = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_datrila

		public string td_porto
		{
			get { return _td_porto; }
			set { _td_porto = value; }
		}//fine della proprietà td_porto

		public System.Nullable<int> td_conto
		{
			get { return _td_conto; }
			set { _td_conto = value; }
		}//fine della proprietà td_conto

		public System.Nullable<int> td_coddest
		{
			get { return _td_coddest; }
			set { _td_coddest = value; }
		}//fine della proprietà td_coddest

		public System.Nullable<int> td_coddest2
		{
			get { return _td_coddest2; }
			set { _td_coddest2 = value; }
		}//fine della proprietà td_coddest2

		public System.Nullable<short> td_codese
		{
			get { return _td_codese; }
			set { _td_codese = value; }
		}//fine della proprietà td_codese

		public System.Nullable<short> td_codagen2
		{
			get { return _td_codagen2; }
			set { _td_codagen2 = value; }
		}//fine della proprietà td_codagen2

		public string td_flspinc
		{
			get { return _td_flspinc; }
			set { _td_flspinc = value; }
		}//fine della proprietà td_flspinc

		public string td_flboll
		{
			get { return _td_flboll; }
			set { _td_flboll = value; }
		}//fine della proprietà td_flboll

		public System.Nullable<decimal> td_abbuono
		{
			get { return _td_abbuono; }
			set { _td_abbuono = value; }
		}//fine della proprietà td_abbuono

		public System.Nullable<decimal> td_totomag
		{
			get { return _td_totomag; }
			set { _td_totomag = value; }
		}//fine della proprietà td_totomag

		public System.Nullable<decimal> td_totdoc
		{
			get { return _td_totdoc; }
			set { _td_totdoc = value; }
		}//fine della proprietà td_totdoc

		public System.Nullable<decimal> td_totdocv
		{
			get { return _td_totdocv; }
			set { _td_totdocv = value; }
		}//fine della proprietà td_totdocv

		public System.Nullable<decimal> td_totmerce
		{
			get { return _td_totmerce; }
			set { _td_totmerce = value; }
		}//fine della proprietà td_totmerce

		public System.Nullable<decimal> td_totmercev
		{
			get { return _td_totmercev; }
			set { _td_totmercev = value; }
		}//fine della proprietà td_totmercev

		public System.Nullable<decimal> td_totlordo
		{
			get { return _td_totlordo; }
			set { _td_totlordo = value; }
		}//fine della proprietà td_totlordo

		public System.Nullable<decimal> td_totlordov
		{
			get { return _td_totlordov; }
			set { _td_totlordov = value; }
		}//fine della proprietà td_totlordov

		public System.Nullable<int> td_abi
		{
			get { return _td_abi; }
			set { _td_abi = value; }
		}//fine della proprietà td_abi

		public System.Nullable<int> td_cab
		{
			get { return _td_cab; }
			set { _td_cab = value; }
		}//fine della proprietà td_cab

		public string td_banc1
		{
			get { return _td_banc1; }
			set { _td_banc1 = value; }
		}//fine della proprietà td_banc1

		public string td_banc2
		{
			get { return _td_banc2; }
			set { _td_banc2 = value; }
		}//fine della proprietà td_banc2

		public System.Nullable<DateTime> td_ultagg
		{
			get { return _td_ultagg; }
			set { _td_ultagg = value; }
		}//fine della proprietà td_ultagg
		/// <summary>
		/// Same string view as td_datord_Str, over _td_ultagg, so it shares state with td_ultagg.
		/// </summary>
		public string td_ultagg_Str
		{
			get { return TnetConvert.ToDataString(_td_ultagg); }
			set { _td_ultagg = TnetConvert.ToDatetimeOrNull(value); }
		}//fine della proprietà td_ultagg

		public System.Nullable<decimal> td_bolliv
		{
			get { return _td_bolliv; }
			set { _td_bolliv = value; }
		}//fine della proprietà td_bolliv

		public System.Nullable<decimal> td_speincv
		{
			get { return _td_speincv; }
			set { _td_speincv = value; }
		}//fine della proprietà td_speincv

		public System.Nullable<decimal> td_abbuonov
		{
			get { return _td_abbuonov; }
			set { _td_abbuonov = value; }
		}//fine della proprietà td_abbuonov

		public System.Nullable<decimal> td_totomagv
		{
			get { return _td_totomagv; }
			set { _td_totomagv = value; }
		}//fine della proprietà td_totomagv

		public System.Nullable<int> td_ccambiati
		{
			get { return _td_ccambiati; }
			set { _td_ccambiati = value; }
		}//fine della proprietà td_ccambiati

		public System.Nullable<decimal> td_speimb
		{
			get { return _td_speimb; }
			set { _td_speimb = value; }
		}//fine della proprietà td_speimb

		public System.Nullable<decimal> td_speimbv
		{
			get { return _td_speimbv; }
			set { _td_speimbv = value; }
		}//fine della proprietà td_speimbv

		public string td_opnome
		{
			get { return _td_opnome; }
			set { _td_opnome = value; }
		}//fine della proprietà td_opnome

		public string td_codcfam
		{
			get { return _td_codcfam; }
			set { _td_codcfam = value; }
		}//fine della proprietà td_codcfam

		public string td_pathfile1
		{
			get { return _td_pathfile1; }
			set { _td_pathfile1 = value; }
		}//fine della proprietà td_pathfile1

		public string td_pathfile2
		{
			get { return _td_pathfile2; }
			set { _td_pathfile2 = value; }
		}//fine della proprietà td_pathfile2

		public string td_pathfilefin
		{
			get { return _td_pathfilefin; }
			set { _td_pathfilefin = value; }
		}//fine della proprietà td_pathfilefin

		public System.Nullable<int> td_codcrac
		{
			get { return _td_codcrac; }
			set { _td_codcrac = value; }
		}//fine della proprietà td_codcrac

		public string td_abband
		{
			get { return _td_abband; }
			set { _td_abband = value; }
		}//fine della proprietà td_abband

		public string td_annull
		{
			get { return _td_annull; }
			set { _td_annull = value; }
		}//fine della proprietà td_annull

		public string td_chiuso
		{
			get { return _td_chiuso; }
			set { _td_chiuso = value; }
		}//fine della proprietà td_chiuso

		public System.Nullable<int> td_codchia
		{
			get { return _td_codchia; }
			set { _td_codchia = value; }
		}//fine della proprietà td_codchia

		public string td_clidatrasf
		{
			get { return _td_clidatrasf; }
			set { _td_clidatrasf = value; }
		}//fine della proprietà td_clidatrasf

		public System.Nullable<int> td_codattp
		{
			get { return _td_codattp; }
			set { _td_codattp = value; }
		}//fine della proprietà td_codattp

		public System.Nullable<int> td_contfatt
		{
			get { return _td_contfatt; }
			set { _td_contfatt = value; }
		}//fine della proprietà td_contfatt

		public string td_opnomeinc
		{
			get { return _td_opnomeinc; }
			set { _td_opnomeinc = value; }
		}//fine della proprietà td_opnomeinc

		#endregion

		#region Funzioni di utilità generale

		/// <summary>
		/// Builds a DB.testoff holding this object's current values, for handing to the data layer.
		/// </summary>
		private DB.testoff ValorizzaRecord()
		{
			// A new record on every call; assigning a property on the returned record later does
			// not change this object, and the reverse also holds.
			DB.testoff recNew = new DB.testoff();

			// Every column is copied by name. Adding a column means adding a line here and in
			// ValorizzaClasseByDB, or that column is silently left at its default on one side.
			recNew.codditt = this.codditt;
			recNew.td_codlead = this.td_codlead;
			recNew.td_tipork = this.td_tipork;
			recNew.td_anno = this.td_anno;
			recNew.td_serie = this.td_serie;
			recNew.td_numord = this.td_numord;
			recNew.td_vers = this.td_vers;
			recNew.td_codoppo = this.td_codoppo;
			recNew.td_datord = this.td_datord;
			recNew.td_riferim = this.td_riferim;
			recNew.td_ca = this.td_ca;
			recNew.td_oggetto = this.td_oggetto;
			recNew.td_opinc = this.td_opinc;
			recNew.td_tipobf = this.td_tipobf;
			recNew.td_datcons = this.td_datcons;
			recNew.td_consggconf = this.td_consggconf;
			recNew.td_desconsx = this.td_desconsx;
			recNew.td_codpaga = this.td_codpaga;
			recNew.td_despagax = this.td_despagax;
			recNew.td_validgg = this.td_validgg;
			recNew.td_modfatt = this.td_modfatt;
			recNew.td_modresa = this.td_modresa;
			recNew.td_modsped = this.td_modsped;
			recNew.td_modinst = this.td_modinst;
			recNew.td_modalt1 = this.td_modalt1;
			recNew.td_modalt2 = this.td_modalt2;
			recNew.td_codagen = this.td_codagen;
			recNew.td_listino = this.td_listino;
			recNew.td_scont1 = this.td_scont1;
			recNew.td_scont2 = this.td_scont2;
			recNew.td_scopag = this.td_scopag;
			recNew.td_bolli = this.td_bolli;
			recNew.td_speinc = this.td_speinc;
			recNew.td_speacc = this.td_speacc;
			recNew.td_speaccv = this.td_speaccv;
			recNew.td_valuta = this.td_valuta;
			recNew.td_cambio = this.td_cambio;
			recNew.td_scorpo = this.td_scorpo;
			recNew.td_note = this.td_note;
			recNew.td_flevas = this.td_flevas;
			recNew.td_flstam = this.td_flstam;
			recNew.td_confermato = this.td_confermato;
			recNew.td_rilasciato = this.td_rilasciato;
			recNew.td_opevas = this.td_opevas;
			recNew.td_datevas = this.td_datevas;
			recNew.td_datconf = this.td_datconf;
			recNew.td_oprila = this.td_oprila;
			recNew.td_datrila = this.td_datrila;
			recNew.td_porto = this.td_porto;
			recNew.td_conto = this.td_conto;
			recNew.td_coddest = this.td_coddest;
			recNew.td_coddest2 = this.td_coddest2;
			recNew.td_codese = this.td_codese;
			recNew.td_codagen2 = this.td_codagen2;
			recNew.td_flspinc = this.td_flspinc;
			recNew.td_flboll = this.td_flboll;
			recNew.td_abbuono = this.td_abbuono;
			recNew.td_totomag = this.td_totomag;
			recNew.td_totdoc = this.td_totdoc;
			recNew.td_totdocv = this.td_totdocv;
			recNew.td_totmerce = this.td_totmerce;
			recNew.td_totmercev = this.td_totmercev;
			recNew.td_totlordo = this.td_totlordo;
			recNew.td_totlordov = this.td_totlordov;
			recNew.td_abi = this.td_abi;
			recNew.td_cab = this.td_cab;
			recNew.td_banc1 = this.td_banc1;
			recNew.td_banc2 = this.td_banc2;
			recNew.td_ultagg = this.td_ultagg;
			recNew.td_bolliv = this.td_bolliv;
			recNew.td_speincv = this.td_speincv;
			recNew.td_abbuonov = this.td_abbuonov;
			recNew.td_totomagv = this.td_totomagv;
			recNew.td_ccambiati = this.td_ccambiati;
			recNew.td_speimb = this.td_speimb;
			recNew.td_speimbv = this.td_speimbv;
			recNew.td_opnome = this.td_opnome;
			recNew.td_codcfam = this.td_codcfam;
			recNew.td_pathfile1 = this.td_pathfile1;
			recNew.td_pathfile2 = this.td_pathfile2;
			recNew.td_pathfilefin = this.td_pathfilefin;
			recNew.td_codcrac = this.td_codcrac;
			recNew.td_abband = this.td_abband;
			recNew.td_annull = this.td_annull;
			recNew.td_chiuso = this.td_chiuso;
			recNew.td_codchia = this.td_codchia;
			recNew.td_clidatrasf = this.td_clidatrasf;
			recNew.td_codattp = this.td_codattp;
			recNew.td_contfatt = this.td_contfatt;
			recNew.td_opnomeinc = this.td_opnomeinc;

			return recNew;
		}//fine della funzione ValorizzaRecord

		/// <summary>
		/// Turns one data-layer record into a new ClsTestOff, the reverse of ValorizzaRecord;
		/// GetByPk and GetAllCollection use it for each record they return.
		/// </summary>
		private static ClsTestOff ValorizzaClasseByDB(DB.testoff objDb)
		{
			// Built with the parameterless constructor, so the result carries no sender; only the
			// column values below are set.
			ClsTestOff objRet = new ClsTestOff();

			// The copy list must match ValorizzaRecord column for column, otherwise a value read
			// and then written back would be lost.
			objRet.codditt = objDb.codditt;
			objRet.td_codlead = objDb.td_codlead;
			objRet.td_tipork = objDb.td_tipork;
			objRet.td_anno = objDb.td_anno;
			objRet.td_serie = objDb.td_serie;
			objRet.td_numord = objDb.td_numord;
			objRet.td_vers = objDb.td_vers;
			objRet.td_codoppo = objDb.td_codoppo;
			objRet.td_datord = objDb.td_datord;
			objRet.td_riferim = objDb.td_riferim;
			objRet.td_ca = objDb.td_ca;
			objRet.td_oggetto = objDb.td_oggetto;
			objRet.td_opinc = objDb.td_opinc;
			objRet.td_tipobf = objDb.td_tipobf;
			objRet.td_datcons = objDb.td_datcons;
			objRet.td_consggconf = objDb.td_consggconf;
			objRet.td_desconsx = objDb.td_desconsx;
			objRet.td_codpaga = objDb.td_codpaga;
			objRet.td_despagax = objDb.td_despagax;
			objRet.td_validgg = objDb.td_validgg;
			objRet.td_modfatt = objDb.td_modfatt;
			objRet.td_modresa = objDb.td_modresa;
			objRet.td_modsped = objDb.td_modsped;
			objRet.td_modinst = objDb.td_modinst;
			objRet.td_modalt1 = objDb.td_modalt1;
			objRet.td_modalt2 = objDb.td_modalt2;
			objRet.td_codagen = objDb.td_codagen;
			objRet.td_listino = objDb.td_listino;
			objRet.td_scont1 = objDb.td_scont1;
			objRet.td_scont2 = objDb.td_scont2;
			objRet.td_scopag = objDb.td_scopag;
			objRet.td_bolli = objDb.td_bolli;
			objRet.td_speinc = objDb.td_speinc;
			objRet.td_speacc = objDb.td_speacc;
			objRet.td_speaccv = objDb.td_speaccv;
			objRet.td_valuta = objDb.td_valuta;
			objRet.td_cambio = objDb.td_cambio;
			objRet.td_scorpo = objDb.td_scorpo;
			objRet.td_note = objDb.td_note;
			objRet.td_flevas = objDb.td_flevas;
			objRet.td_flstam = objDb.td_flstam;
			objRet.td_confermato = objDb.td_confermato;
			objRet.td_rilasciato = objDb.td_rilasciato;
			objRet.td_opevas = objDb.td_opevas;
			objRet.td_datevas = objDb.td_datevas;
			objRet.td_datconf = objDb.td_datconf;
			objRet.td_oprila = objDb.td_oprila;
			objRet.td_datrila = objDb.td_datrila;
			objRet.td_porto = objDb.td_porto;
			objRet.td_conto = objDb.td_conto;
			objRet.td_coddest = objDb.td_coddest;
			objRet.td_coddest2 = objDb.td_coddest2;
			objRet.td_codese = objDb.td_codese;
			objRet.td_codagen2 = objDb.td_codagen2;
			objRet.td_flspinc = objDb.td_flspinc;
			objRet.td_flboll = objDb.td_flboll;
			objRet.td_abbuono = objDb.td_abbuono;
			objRet.td_totomag = objDb.td_totomag;
			objRet.td_totdoc = objDb.td_totdoc;
			objRet.td_totdocv = objDb.td_totdocv;
			objRet.td_totmerce = objDb.td_totmerce;
			objRet.td_totmercev = objDb.td_totmercev;
			objRet.td_totlordo = objDb.td_totlordo;
			objRet.td_totlordov = objDb.td_totlordov;
			objRet.td_abi = objDb.td_abi;
			objRet.td_cab = objDb.td_cab;
			objRet.td_banc1 = objDb.td_banc1;
			objRet.td_banc2 = objDb.td_banc2;
			objRet.td_ultagg = objDb.td_ultagg;
			objRet.td_bolliv = objDb.td_bolliv;
			objRet.td_speincv = objDb.td_speincv;
			objRet.td_abbuonov = objDb.td_abbuonov;
			objRet.td_totomagv = objDb.td_totomagv;
			objRet.td_ccambiati = objDb.td_ccambiati;
			objRet.td_speimb = objDb.td_speimb;
			objRet.td_speimbv = objDb.td_speimbv;
			objRet.td_opnome = objDb.td_opnome;
			objRet.td_codcfam = objDb.td_codcfam;
			objRet.td_pathfile1 = objDb.td_pathfile1;
			objRet.td_pathfile2 = objDb.td_pathfile2;
			objRet.td_pathfilefin = objDb.td_pathfilefin;
			objRet.td_codcrac = objDb.td_codcrac;
			objRet.td_abband = objDb.td_abband;
			objRet.td_annull = objDb.td_annull;
			objRet.td_chiuso = objDb.td_chiuso;
			objRet.td_codchia = objDb.td_codchia;
			objRet.td_clidatrasf = objDb.td_clidatrasf;
			objRet.td_codattp = objDb.td_codattp;
			objRet.td_contfatt = objDb.td_contfatt;
			objRet.td_opnomeinc = objDb.td_opnomeinc;

			return objRet;
		}// fine di ValorizzaClasseByDB

		#endregion
	
		#region Funzioni CRUD (Gets, Insert, Update, Delete)
		
		/// <summary>
		/// Dapendo serie, tipo, numero ritorna l'oggetto richiesto.
		/// </summary>
		/// <param name="par_td_anno"></param>
		/// <param name="par_td_tipork"></param>
		/// <param name="par_td_serie"></param>
		public static ClsTestOff GetByPk(string par_codditt, string par_td_tipork, int par_td_anno, string par_td_serie, int par_td_numord, int par_td_vers)
		{
			// Function name paired with NomeClasse so the error text says where the failure
			// happened.
			string NomeFunzione = "GetByPk";
			string nomeFnChiamante = GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				// The six key values go straight to the data layer; this class checks none of
				// them, so null strings or out-of-range numbers are the data layer's concern.
				DB.testoff recDb = DB.testoff.GetByPk(par_codditt, par_td_tipork, par_td_anno, par_td_serie, par_td_numord, par_td_vers);

				// A null record means no row matched the key.
				if (recDb != null)
				{
					return ValorizzaClasseByDB(recDb);
				}
				else
				{
					//Mi basta ritornare nulla
					return null;
				}// fine if

			}
			catch (System.Exception e)
			{
				// Genero il messaggio di errore
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nomeFnChiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);

				// Same null as the not-found case, so a caller cannot tell a missing row from a
				// failure by the return value alone.
				return null;
			}// fine try-catch
		}// fine di GetByPk

		/// <summary>
		/// Ritorna tutti i record della tabella
		/// </summary>
		public static ClsTestOff_Collection GetAllCollection()
		{
			// Function name paired with NomeClasse for the error text.
			string NomeFunzione = "GetAllCollection";
			string nomeFnChiamante = GetChiamante(NomeClasse, NomeFunzione);

			try
			{
				// Fetches every record through the data layer in one call; the whole result is
				// loaded into memory before conversion.
				DB.testoff_Collection recDbCol = DB.testoff.GetAllCollection();
				// Created before the null check so a null from the data layer still yields an
				// empty, non-null collection.
				ClsTestOff_Collection objCol = new ClsTestOff_Collection();

				if (recDbCol != null)
				{
					// Riporto tutto nella classe "ClsTestOff_Collection"
					foreach (DB.testoff recDb in recDbCol)
					{
						// Each record becomes a new ClsTestOff, added in the order the data-layer
						// collection enumerates them.
						objCol.Add(ValorizzaClasseByDB(recDb));
					}// fine foreach
				}// fine if

				// TotaleRighePerPaginazione is never set here, so it stays 0 for this full fetch.
				return objCol;

			}
			catch (System.Exception e)
			{
				// Genero il messaggio di errore
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nomeFnChiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);

				// On exception the result is null, not an empty collection; callers must handle
				// both a null and an empty list.
				return null;
			}// fine try-catch
		}// fine di GetAllCollection

		#endregion

		#region Funzioni di utilità

		/// <summary>
		/// Looks up td_codlead for one key and reports success as a bool: true sets lead to the
		/// stored value, false leaves lead at -1 and puts the reason in msgErrore. The parameter
		/// codditt hides the property of the same name, so the passed value is used and this
		/// object's own fields are not read at all. Example: a found record with td_codlead 42
		/// returns true, lead 42, msgErrore empty.
		/// </summary>
		public bool CRM_Offerte_Lead(string codditt, string tipork, int anno, string serie, int numero, int versione, out int lead, ref string msgErrore)
		{
			// Both outputs are reset first so every return path leaves them defined: an empty
			// message and lead -1 unless a later step overwrites them.
			msgErrore = string.Empty;
			lead = -1;

			// The business company comes from static ClsFramework state, so the result depends on
			// that state being set before this call.
			string aziendaBusiness = ClsFramework.AziendaBusiness;

			// Only an exactly empty string stops here; the message names the current
			// ClsFramework.CodiceDitta, not the codditt argument.
			if (aziendaBusiness == string.Empty)
			{
				msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
				return false;
			}

			// Uses the seven-argument overload that also takes aziendaBusiness, unlike GetByPk
			// above. This call is not inside a try block, so an exception from the data layer
			// reaches the caller instead of going through GeneraErrore.
			DB.testoff objOffDB = DB.testoff.GetByPk(codditt, tipork, anno, serie, numero, versione, aziendaBusiness);

			if (objOffDB == null)
			{
				msgErrore = "Nessun record trovato nel database del gestionale";
				return false;
			}

			// A record whose td_codlead is null is treated as a failure below, not as a success
			// with a default lead.
			if (objOffDB.td_codlead.HasValue)
			{
				lead = objOffDB.td_codlead.Value;
				return true;
			}

			// Same text as the missing-record case, so from the message alone a caller cannot tell
			// whether the row was absent or only its td_codlead was null.
			msgErrore = "Nessun record trovato nel database del gestionale";
			return false;
		}


		#endregion
	}// fine della classe ClsTestOff
}// fine del namespace
