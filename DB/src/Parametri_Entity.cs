/*
 * Maps the Parametri table, which is read as a source of configuration values, to the Parametri
 * entity and back. Collection reads end in GetByDataReader, which opens a connection per call and
 * turns each row into an object through GetByReaderRow. AddParameters binds all 62 fields for the
 * INSERT, UPDATE and DELETE texts, and Save picks INSERT or UPDATE from IsNew. The static getters
 * in the last region reload the table through GetPrimo on every call and return one value from its
 * first row. A few helpers read or write single columns with their own SQL and no WHERE clause.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	/// <summary>
	/// Each instance stands for one Parametri row. id is the key used by GetByPk, the UPDATE WHERE
	/// clause and DELETE, and it is the only column the UPDATE leaves alone.
	/// </summary>
	public class Parametri:EntityGeneric
	{
		#region Campi
		/// <summary>
		/// The key value. Insert writes it as it is set on the object; nothing here generates it.
		/// </summary>
		private System.Nullable<int> _id;
		/// <summary>
		/// The only decimal field. GetByReaderRow reads it with Convert.ToDecimal, and it is the
		/// only field that GetParametriAggiornamento fills.
		/// </summary>
		private System.Nullable<decimal> _Versione;
		private System.Nullable<int> _instid;
		private System.Nullable<int> _IdRicercaEstesa;
		private string _CartellaAppoggioBackupDb;
		private string _DestinazioneBackup;
		private string _MessaggioAvvenutaIndicizzazione;
		private string _PathBaseFileIndicizzati;
		private string _MessaggioIndicizzazioneNonRiuscita;
		private string _Fascicoli_VisibilitaDefault;
		/// <summary>
		/// GetMaxFileIndicizzatiSuCartella returns this as a Nullable, so a NULL column stays null
		/// for the caller instead of becoming 0.
		/// </summary>
		private System.Nullable<int> _MaxFileIndicizzatiSuCartella;
		private string _ComprimiFileInArchiviazione;
		private System.Nullable<int> _SogliaCompressione;
		private string _MessaggioCompressioneNonRiuscita;
		private string _FiltroAutomaticoInRicercaInCategoria;
		private string _RicercaAutomaticamenteFascicoli;
		private string _ValidazioneUtentiBusiness;
		private string _CartellaAggiornamenti;
		private string _AggiornamentiAutomatici;
		/// <summary>
		/// GetTopGriglia turns a null value here into 0.
		/// </summary>
		private System.Nullable<int> _TopGriglia;
		private string _SmtpHost;
		private string _SmtpPassword;
		private string _SmtpUserName;
		/// <summary>
		/// Stored as text: it is read with Convert.ToString and bound as NVarChar, so its value
		/// comes back as a string.
		/// </summary>
		private string _SmtpPorta;
		private System.Nullable<int> _CancellaRevisioni;
		private System.Nullable<int> _CancellaRevisioniBatch;
		private string _BloccaModificheRevisioni;
		private string _SmtpEmailFrom;
		private string _CodGruppoRicerca;
		private string _VisualizzaTutteCategorieInRicerca;
		private string _ChiudiFormRicerca;
		private string _ControllaValidazioneXml;
		private string _AbilitaModicheStatoFE;
		private System.Nullable<int> _NumeroGiorniRecuperoEmail;
		private System.Nullable<int> _idCategoriaNotifiche;
		private System.Nullable<int> _idCategorieAllegati;
		private string _CodGruppoSuperWF;
		private string _AbilitaActiveDirectory;
		private string _urlWsDocEasy;
		private string _AggiornaStatoDocEasyAutomatico;
		private string _MantieniNomeFileOriginaleInRevisione;
		private string _SicurezzaUtente;
		private string _SicurezzaPassword;
		private string _SicurezzaDominio;
		/// <summary>
		/// Only the exact text "S" makes GetSicurezzaAbilitata return true. Lowercase "s", any
		/// other text and null all give false.
		/// </summary>
		private string _SicurezzaAbilitata;
		private string _AbilitaCreazioneAnteprime;
		private string _CodGruppoProtocollo;
		private string _ProduttoSoftware;
		private string _NomeSoftware;
		private string _AbilitaCheckInOut;
		private string _AbilitaCheckInOutFileGrafici;
		private string _AbilitaCheckInOutMantieniTipoFile;
		/// <summary>
		/// Besides the entity path, GetCodiceControllo and SetCodiceControllo read and write this
		/// column with their own SQL.
		/// </summary>
		private string _CodiceChk;
		private System.Nullable<int> _ConveritaSicurezza;
		private System.Nullable<int> _ConveritaSMTP;
		private System.Nullable<int> _idCategoriaManuale;
		private System.Nullable<int> _idCategoriaFePassive;
		private string _urlWsDocEasyApi;
		private string _NomeMacchinaDaemonAgg;
		private System.Nullable<int> _NumeroGiorniRecuperoEmailFePassive;
		/// <summary>
		/// SetVersioneComp writes this column on every row. GetVersioneComp reads it from the first
		/// row and returns 0 when it is null.
		/// </summary>
		private System.Nullable<int> _VersioneComp;
		private System.Nullable<int> _idCategoriaNotifichePassive;
		#endregion
		#region Accessors
		/// <summary>
		/// Plain get/set wrappers with no validation or conversion, so whatever is assigned reaches
		/// AddParameters unchanged.
		/// </summary>
		public System.Nullable<int> id { set { _id=value; } get { return _id; } }
		public System.Nullable<decimal> Versione { set { _Versione=value; } get { return _Versione; } }
		public System.Nullable<int> instid { set { _instid=value; } get { return _instid; } }
		public System.Nullable<int> IdRicercaEstesa { set { _IdRicercaEstesa=value; } get { return _IdRicercaEstesa; } }
		public string CartellaAppoggioBackupDb { set { _CartellaAppoggioBackupDb=value; } get { return _CartellaAppoggioBackupDb; } }
		public string DestinazioneBackup { set { _DestinazioneBackup=value; } get { return _DestinazioneBackup; } }
		public string MessaggioAvvenutaIndicizzazione { set { _MessaggioAvvenutaIndicizzazione=value; } get { return _MessaggioAvvenutaIndicizzazione; } }
		public string PathBaseFileIndicizzati { set { _PathBaseFileIndicizzati=value; } get { return _PathBaseFileIndicizzati; } }
		public string MessaggioIndicizzazioneNonRiuscita { set { _MessaggioIndicizzazioneNonRiuscita=value; } get { return _MessaggioIndicizzazioneNonRiuscita; } }
		public string Fascicoli_VisibilitaDefault { set { _Fascicoli_VisibilitaDefault=value; } get { return _Fascicoli_VisibilitaDefault; } }
		public System.Nullable<int> MaxFileIndicizzatiSuCartella { set { _MaxFileIndicizzatiSuCartella=value; } get { return _MaxFileIndicizzatiSuCartella; } }
		public string ComprimiFileInArchiviazione { set { _ComprimiFileInArchiviazione=value; } get { return _ComprimiFileInArchiviazione; } }
		public System.Nullable<int> SogliaCompressione { set { _SogliaCompressione=value; } get { return _SogliaCompressione; } }
		public string MessaggioCompressioneNonRiuscita { set { _MessaggioCompressioneNonRiuscita=value; } get { return _MessaggioCompressioneNonRiuscita; } }
		public string FiltroAutomaticoInRicercaInCategoria { set { _FiltroAutomaticoInRicercaInCategoria=value; } get { return _FiltroAutomaticoInRicercaInCategoria; } }
		public string RicercaAutomaticamenteFascicoli { set { _RicercaAutomaticamenteFascicoli=value; } get { return _RicercaAutomaticamenteFascicoli; } }
		public string ValidazioneUtentiBusiness { set { _ValidazioneUtentiBusiness=value; } get { return _ValidazioneUtentiBusiness; } }
		public string CartellaAggiornamenti { set { _CartellaAggiornamenti=value; } get { return _CartellaAggiornamenti; } }
		public string AggiornamentiAutomatici { set { _AggiornamentiAutomatici=value; } get { return _AggiornamentiAutomatici; } }
		public System.Nullable<int> TopGriglia { set { _TopGriglia=value; } get { return _TopGriglia; } }
		public string SmtpHost { set { _SmtpHost=value; } get { return _SmtpHost; } }
		public string SmtpPassword { set { _SmtpPassword=value; } get { return _SmtpPassword; } }
		public string SmtpUserName { set { _SmtpUserName=value; } get { return _SmtpUserName; } }
		public string SmtpPorta { set { _SmtpPorta=value; } get { return _SmtpPorta; } }
		public System.Nullable<int> CancellaRevisioni { set { _CancellaRevisioni=value; } get { return _CancellaRevisioni; } }
		public System.Nullable<int> CancellaRevisioniBatch { set { _CancellaRevisioniBatch=value; } get { return _CancellaRevisioniBatch; } }
		public string BloccaModificheRevisioni { set { _BloccaModificheRevisioni=value; } get { return _BloccaModificheRevisioni; } }
		public string SmtpEmailFrom { set { _SmtpEmailFrom=value; } get { return _SmtpEmailFrom; } }
		public string CodGruppoRicerca { set { _CodGruppoRicerca=value; } get { return _CodGruppoRicerca; } }
		public string VisualizzaTutteCategorieInRicerca { set { _VisualizzaTutteCategorieInRicerca=value; } get { return _VisualizzaTutteCategorieInRicerca; } }
		public string ChiudiFormRicerca { set { _ChiudiFormRicerca=value; } get { return _ChiudiFormRicerca; } }
		public string ControllaValidazioneXml { set { _ControllaValidazioneXml=value; } get { return _ControllaValidazioneXml; } }
		public string AbilitaModicheStatoFE { set { _AbilitaModicheStatoFE=value; } get { return _AbilitaModicheStatoFE; } }
		public System.Nullable<int> NumeroGiorniRecuperoEmail { set { _NumeroGiorniRecuperoEmail=value; } get { return _NumeroGiorniRecuperoEmail; } }
		public System.Nullable<int> idCategoriaNotifiche { set { _idCategoriaNotifiche=value; } get { return _idCategoriaNotifiche; } }
		public System.Nullable<int> idCategorieAllegati { set { _idCategorieAllegati=value; } get { return _idCategorieAllegati; } }
		public string CodGruppoSuperWF { set { _CodGruppoSuperWF=value; } get { return _CodGruppoSuperWF; } }
		public string AbilitaActiveDirectory { set { _AbilitaActiveDirectory=value; } get { return _AbilitaActiveDirectory; } }
		public string urlWsDocEasy { set { _urlWsDocEasy=value; } get { return _urlWsDocEasy; } }
		public string AggiornaStatoDocEasyAutomatico { set { _AggiornaStatoDocEasyAutomatico=value; } get { return _AggiornaStatoDocEasyAutomatico; } }
		public string MantieniNomeFileOriginaleInRevisione { set { _MantieniNomeFileOriginaleInRevisione=value; } get { return _MantieniNomeFileOriginaleInRevisione; } }
		public string SicurezzaUtente { set { _SicurezzaUtente=value; } get { return _SicurezzaUtente; } }
		public string SicurezzaPassword { set { _SicurezzaPassword=value; } get { return _SicurezzaPassword; } }
		public string SicurezzaDominio { set { _SicurezzaDominio=value; } get { return _SicurezzaDominio; } }
		public string SicurezzaAbilitata { set { _SicurezzaAbilitata=value; } get { return _SicurezzaAbilitata; } }
		public string AbilitaCreazioneAnteprime { set { _AbilitaCreazioneAnteprime=value; } get { return _AbilitaCreazioneAnteprime; } }
		public string CodGruppoProtocollo { set { _CodGruppoProtocollo=value; } get { return _CodGruppoProtocollo; } }
		public string ProduttoSoftware { set { _ProduttoSoftware=value; } get { return _ProduttoSoftware; } }
		public string NomeSoftware { set { _NomeSoftware=value; } get { return _NomeSoftware; } }
		public string AbilitaCheckInOut { set { _AbilitaCheckInOut=value; } get { return _AbilitaCheckInOut; } }
		public string AbilitaCheckInOutFileGrafici { set { _AbilitaCheckInOutFileGrafici=value; } get { return _AbilitaCheckInOutFileGrafici; } }
		public string AbilitaCheckInOutMantieniTipoFile { set { _AbilitaCheckInOutMantieniTipoFile=value; } get { return _AbilitaCheckInOutMantieniTipoFile; } }
		public string CodiceChk { set { _CodiceChk=value; } get { return _CodiceChk; } }
		public System.Nullable<int> ConveritaSicurezza { set { _ConveritaSicurezza=value; } get { return _ConveritaSicurezza; } }
		public System.Nullable<int> ConveritaSMTP { set { _ConveritaSMTP=value; } get { return _ConveritaSMTP; } }
		public System.Nullable<int> idCategoriaManuale { set { _idCategoriaManuale=value; } get { return _idCategoriaManuale; } }
		public System.Nullable<int> idCategoriaFePassive { set { _idCategoriaFePassive=value; } get { return _idCategoriaFePassive; } }
		public string urlWsDocEasyApi { set { _urlWsDocEasyApi=value; } get { return _urlWsDocEasyApi; } }
		public string NomeMacchinaDaemonAgg { set { _NomeMacchinaDaemonAgg=value; } get { return _NomeMacchinaDaemonAgg; } }
		public System.Nullable<int> NumeroGiorniRecuperoEmailFePassive { set { _NumeroGiorniRecuperoEmailFePassive=value; } get { return _NumeroGiorniRecuperoEmailFePassive; } }
		public System.Nullable<int> VersioneComp { set { _VersioneComp=value; } get { return _VersioneComp; } }
		public System.Nullable<int> idCategoriaNotifichePassive { set { _idCategoriaNotifichePassive=value; } get { return _idCategoriaNotifichePassive; } }
		/// <summary>
		/// False for objects built by GetByReaderRow or GetParametriAggiornamento, true for objects
		/// created with new. Save and GetSaveCommand branch on it.
		/// </summary>
		private bool _IsNew;
		public bool IsNew { set {_IsNew=value;} get {return _IsNew;} }
		#endregion
		#region INIT
		/// <summary>
		/// A newly constructed object starts with IsNew true, so its first Save inserts it.
		/// </summary>
		public Parametri()
		{
			_IsNew=true;
		}
		#endregion
		#region Get DALL'ALL'ONE...
		/// <summary>
		/// Reads each of the 62 columns by name, so the command must return all of them. Indexing a
		/// missing column throws IndexOutOfRangeException, which GetByDataReader wraps and
		/// rethrows. A NULL column leaves its property null. Other values go through
		/// Convert.ToInt32, Convert.ToDecimal or Convert.ToString, and a value that does not fit
		/// the target type throws.
		/// </summary>
		private static Parametri GetByReaderRow(SqlDataReader rd)
		{
			Parametri resultObj= new Parametri();
			if(rd["id"]!= DBNull.Value) resultObj.id= Convert.ToInt32(rd["id"]);
			if(rd["Versione"]!= DBNull.Value) resultObj.Versione= Convert.ToDecimal(rd["Versione"]);
			if(rd["instid"]!= DBNull.Value) resultObj.instid= Convert.ToInt32(rd["instid"]);
			if(rd["IdRicercaEstesa"]!= DBNull.Value) resultObj.IdRicercaEstesa= Convert.ToInt32(rd["IdRicercaEstesa"]);
			if(rd["CartellaAppoggioBackupDb"]!= DBNull.Value) resultObj.CartellaAppoggioBackupDb= Convert.ToString(rd["CartellaAppoggioBackupDb"]);
			if(rd["DestinazioneBackup"]!= DBNull.Value) resultObj.DestinazioneBackup= Convert.ToString(rd["DestinazioneBackup"]);
			if(rd["MessaggioAvvenutaIndicizzazione"]!= DBNull.Value) resultObj.MessaggioAvvenutaIndicizzazione= Convert.ToString(rd["MessaggioAvvenutaIndicizzazione"]);
			if(rd["PathBaseFileIndicizzati"]!= DBNull.Value) resultObj.PathBaseFileIndicizzati= Convert.ToString(rd["PathBaseFileIndicizzati"]);
			if(rd["MessaggioIndicizzazioneNonRiuscita"]!= DBNull.Value) resultObj.MessaggioIndicizzazioneNonRiuscita= Convert.ToString(rd["MessaggioIndicizzazioneNonRiuscita"]);
			if(rd["Fascicoli_VisibilitaDefault"]!= DBNull.Value) resultObj.Fascicoli_VisibilitaDefault= Convert.ToString(rd["Fascicoli_VisibilitaDefault"]);
			if(rd["MaxFileIndicizzatiSuCartella"]!= DBNull.Value) resultObj.MaxFileIndicizzatiSuCartella= Convert.ToInt32(rd["MaxFileIndicizzatiSuCartella"]);
			if(rd["ComprimiFileInArchiviazione"]!= DBNull.Value) resultObj.ComprimiFileInArchiviazione= Convert.ToString(rd["ComprimiFileInArchiviazione"]);
			if(rd["SogliaCompressione"]!= DBNull.Value) resultObj.SogliaCompressione= Convert.ToInt32(rd["SogliaCompressione"]);
			if(rd["MessaggioCompressioneNonRiuscita"]!= DBNull.Value) resultObj.MessaggioCompressioneNonRiuscita= Convert.ToString(rd["MessaggioCompressioneNonRiuscita"]);
			if(rd["FiltroAutomaticoInRicercaInCategoria"]!= DBNull.Value) resultObj.FiltroAutomaticoInRicercaInCategoria= Convert.ToString(rd["FiltroAutomaticoInRicercaInCategoria"]);
			if(rd["RicercaAutomaticamenteFascicoli"]!= DBNull.Value) resultObj.RicercaAutomaticamenteFascicoli= Convert.ToString(rd["RicercaAutomaticamenteFascicoli"]);
			if(rd["ValidazioneUtentiBusiness"]!= DBNull.Value) resultObj.ValidazioneUtentiBusiness= Convert.ToString(rd["ValidazioneUtentiBusiness"]);
			if(rd["CartellaAggiornamenti"]!= DBNull.Value) resultObj.CartellaAggiornamenti= Convert.ToString(rd["CartellaAggiornamenti"]);
			if(rd["AggiornamentiAutomatici"]!= DBNull.Value) resultObj.AggiornamentiAutomatici= Convert.ToString(rd["AggiornamentiAutomatici"]);
			if(rd["TopGriglia"]!= DBNull.Value) resultObj.TopGriglia= Convert.ToInt32(rd["TopGriglia"]);
			if(rd["SmtpHost"]!= DBNull.Value) resultObj.SmtpHost= Convert.ToString(rd["SmtpHost"]);
			if(rd["SmtpPassword"]!= DBNull.Value) resultObj.SmtpPassword= Convert.ToString(rd["SmtpPassword"]);
			if(rd["SmtpUserName"]!= DBNull.Value) resultObj.SmtpUserName= Convert.ToString(rd["SmtpUserName"]);
			if(rd["SmtpPorta"]!= DBNull.Value) resultObj.SmtpPorta= Convert.ToString(rd["SmtpPorta"]);
			if(rd["CancellaRevisioni"]!= DBNull.Value) resultObj.CancellaRevisioni= Convert.ToInt32(rd["CancellaRevisioni"]);
			if(rd["CancellaRevisioniBatch"]!= DBNull.Value) resultObj.CancellaRevisioniBatch= Convert.ToInt32(rd["CancellaRevisioniBatch"]);
			if(rd["BloccaModificheRevisioni"]!= DBNull.Value) resultObj.BloccaModificheRevisioni= Convert.ToString(rd["BloccaModificheRevisioni"]);
			if(rd["SmtpEmailFrom"]!= DBNull.Value) resultObj.SmtpEmailFrom= Convert.ToString(rd["SmtpEmailFrom"]);
			if(rd["CodGruppoRicerca"]!= DBNull.Value) resultObj.CodGruppoRicerca= Convert.ToString(rd["CodGruppoRicerca"]);
			if(rd["VisualizzaTutteCategorieInRicerca"]!= DBNull.Value) resultObj.VisualizzaTutteCategorieInRicerca= Convert.ToString(rd["VisualizzaTutteCategorieInRicerca"]);
			if(rd["ChiudiFormRicerca"]!= DBNull.Value) resultObj.ChiudiFormRicerca= Convert.ToString(rd["ChiudiFormRicerca"]);
			if(rd["ControllaValidazioneXml"]!= DBNull.Value) resultObj.ControllaValidazioneXml= Convert.ToString(rd["ControllaValidazioneXml"]);
			if(rd["AbilitaModicheStatoFE"]!= DBNull.Value) resultObj.AbilitaModicheStatoFE= Convert.ToString(rd["AbilitaModicheStatoFE"]);
			if(rd["NumeroGiorniRecuperoEmail"]!= DBNull.Value) resultObj.NumeroGiorniRecuperoEmail= Convert.ToInt32(rd["NumeroGiorniRecuperoEmail"]);
			if(rd["idCategoriaNotifiche"]!= DBNull.Value) resultObj.idCategoriaNotifiche= Convert.ToInt32(rd["idCategoriaNotifiche"]);
			if(rd["idCategorieAllegati"]!= DBNull.Value) resultObj.idCategorieAllegati= Convert.ToInt32(rd["idCategorieAllegati"]);
			if(rd["CodGruppoSuperWF"]!= DBNull.Value) resultObj.CodGruppoSuperWF= Convert.ToString(rd["CodGruppoSuperWF"]);
			if(rd["AbilitaActiveDirectory"]!= DBNull.Value) resultObj.AbilitaActiveDirectory= Convert.ToString(rd["AbilitaActiveDirectory"]);
			if(rd["urlWsDocEasy"]!= DBNull.Value) resultObj.urlWsDocEasy= Convert.ToString(rd["urlWsDocEasy"]);
			if(rd["AggiornaStatoDocEasyAutomatico"]!= DBNull.Value) resultObj.AggiornaStatoDocEasyAutomatico= Convert.ToString(rd["AggiornaStatoDocEasyAutomatico"]);
			if(rd["MantieniNomeFileOriginaleInRevisione"]!= DBNull.Value) resultObj.MantieniNomeFileOriginaleInRevisione= Convert.ToString(rd["MantieniNomeFileOriginaleInRevisione"]);
			if(rd["SicurezzaUtente"]!= DBNull.Value) resultObj.SicurezzaUtente= Convert.ToString(rd["SicurezzaUtente"]);
			if(rd["SicurezzaPassword"]!= DBNull.Value) resultObj.SicurezzaPassword= Convert.ToString(rd["SicurezzaPassword"]);
			if(rd["SicurezzaDominio"]!= DBNull.Value) resultObj.SicurezzaDominio= Convert.ToString(rd["SicurezzaDominio"]);
			if(rd["SicurezzaAbilitata"]!= DBNull.Value) resultObj.SicurezzaAbilitata= Convert.ToString(rd["SicurezzaAbilitata"]);
			if(rd["AbilitaCreazioneAnteprime"]!= DBNull.Value) resultObj.AbilitaCreazioneAnteprime= Convert.ToString(rd["AbilitaCreazioneAnteprime"]);
			if(rd["CodGruppoProtocollo"]!= DBNull.Value) resultObj.CodGruppoProtocollo= Convert.ToString(rd["CodGruppoProtocollo"]);
			if(rd["ProduttoSoftware"]!= DBNull.Value) resultObj.ProduttoSoftware= Convert.ToString(rd["ProduttoSoftware"]);
			if(rd["NomeSoftware"]!= DBNull.Value) resultObj.NomeSoftware= Convert.ToString(rd["NomeSoftware"]);
			if(rd["AbilitaCheckInOut"]!= DBNull.Value) resultObj.AbilitaCheckInOut= Convert.ToString(rd["AbilitaCheckInOut"]);
			if(rd["AbilitaCheckInOutFileGrafici"]!= DBNull.Value) resultObj.AbilitaCheckInOutFileGrafici= Convert.ToString(rd["AbilitaCheckInOutFileGrafici"]);
			if(rd["AbilitaCheckInOutMantieniTipoFile"]!= DBNull.Value) resultObj.AbilitaCheckInOutMantieniTipoFile= Convert.ToString(rd["AbilitaCheckInOutMantieniTipoFile"]);
			if(rd["CodiceChk"]!= DBNull.Value) resultObj.CodiceChk= Convert.ToString(rd["CodiceChk"]);
			if(rd["ConveritaSicurezza"]!= DBNull.Value) resultObj.ConveritaSicurezza= Convert.ToInt32(rd["ConveritaSicurezza"]);
			if(rd["ConveritaSMTP"]!= DBNull.Value) resultObj.ConveritaSMTP= Convert.ToInt32(rd["ConveritaSMTP"]);
			if(rd["idCategoriaManuale"]!= DBNull.Value) resultObj.idCategoriaManuale= Convert.ToInt32(rd["idCategoriaManuale"]);
			if(rd["idCategoriaFePassive"]!= DBNull.Value) resultObj.idCategoriaFePassive= Convert.ToInt32(rd["idCategoriaFePassive"]);
			if(rd["urlWsDocEasyApi"]!= DBNull.Value) resultObj.urlWsDocEasyApi= Convert.ToString(rd["urlWsDocEasyApi"]);
			if(rd["NomeMacchinaDaemonAgg"]!= DBNull.Value) resultObj.NomeMacchinaDaemonAgg= Convert.ToString(rd["NomeMacchinaDaemonAgg"]);
			if(rd["NumeroGiorniRecuperoEmailFePassive"]!= DBNull.Value) resultObj.NumeroGiorniRecuperoEmailFePassive= Convert.ToInt32(rd["NumeroGiorniRecuperoEmailFePassive"]);
			if(rd["VersioneComp"]!= DBNull.Value) resultObj.VersioneComp= Convert.ToInt32(rd["VersioneComp"]);
			if(rd["idCategoriaNotifichePassive"]!= DBNull.Value) resultObj.idCategoriaNotifichePassive= Convert.ToInt32(rd["idCategoriaNotifichePassive"]);
			// Marks the object as loaded, so a later Save issues UPDATE ... WHERE id = @id instead
			// of INSERT.
			resultObj.IsNew=false;
			return resultObj;
		}
		/// <summary>
		/// A null or empty ColsOrder passes without a check and is returned as given. Any other
		/// text must match TnetSql.ORDINAMENTO_COLONNE, ignoring case, or an ArgumentException is
		/// thrown before any SQL text is built.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if(!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder,TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido","ColsOrder");
			}
			return ColsOrder;
		}
		/// <summary>
		/// Returns every row, unfiltered and in no requested order, mapped through GetByDataReader.
		/// </summary>
		public static Parametri_Collection GetAllCollection()
		{
			SqlCommand cmd= new SqlCommand("SELECT * FROM Parametri ");
			return GetByDataReader(cmd);
		}
		public static Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// Once ColsOrder passes VerificaOrdinamento, it is concatenated after ORDER BY exactly
			// as written.
			SqlCommand cmd= new SqlCommand("SELECT * FROM Parametri ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
			return GetByDataReader(cmd);
		}
		public static DataTable GetAllDatatable()
		{
			// Returns the raw rows as a DataTable from TnetSql.ExecuteReader, without entity
			// objects or an IsNew flag.
			return TnetSql.ExecuteReader("SELECT * FROM Parametri");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			// Uses the same check and concatenation as GetAllCollection_Ord, but returns the rows
			// as a DataTable.
			return TnetSql.ExecuteReader("SELECT * FROM Parametri ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}
		/// <summary>
		/// Creates a connection from TnetSql.ConnectionString and assigns it to cmd, replacing any
		/// connection the command already had, so callers pass a command without one. The finally
		/// block closes the reader if it is open, then closes and disposes the connection, whether
		/// reading succeeded or failed. No rows gives an empty collection with
		/// TotaleRighePerPaginazione at 0.
		/// </summary>
		public static Parametri_Collection GetByDataReader(SqlCommand cmd)
		{
			Parametri_Collection res=new Parametri_Collection();
			SqlConnection cn= new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			cmd.Connection=cn;
			// Open is called outside the try, so a failure to open propagates as the original
			// exception rather than the Exception built in the catch blocks.
			cn.Open();
			bool PrimaVolta=true;
			try
			{
				rd=cmd.ExecuteReader();
				while(rd.Read())
				{
					// Only the first row is checked for totaleRigheQuery. If that column is
					// missing or its value is not an int, the empty catch leaves the total at 0
					// and the row is still added.
					if(PrimaVolta)
					{
						PrimaVolta=false;
						try{res.TotaleRighePerPaginazione=(int)rd["totaleRigheQuery"];}
						catch{}
					}
					// Rows are added in the order the reader returns them, so index 0 is the first
					// row of the result set.
					res.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException Exn)
			{
				// Both catch blocks rethrow a new Exception with the same message and the original
				// as InnerException. Callers therefore see Exception rather than SqlException and
				// must look at InnerException for the SQL error details.
				throw new Exception(Exn.Message,Exn);
			}
			catch(Exception Exn)
			{
				throw new Exception(Exn.Message,Exn);
			}
			finally
			{
				// The reader is closed before the connection. If ExecuteReader failed, rd is still
				// null and only the connection is closed.
				if(rd!=null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
			return res;
		}
		#endregion
		#region Get_By_Pk
		/// <summary>
		/// Returns the first row whose id equals par_id, or null when none matches. If several rows
		/// share the id, only the first one returned is kept.
		/// </summary>
		public static Parametri GetByPk(object par_id)
		{
			Parametri_Query q= new Parametri_Query();
			q.AddWhereUguale("id",par_id);
			Parametri_Collection tmpColl=q.GetCollection();
			if(tmpColl.Count > 0){return (tmpColl)[0];}else{return null;}
		}
		#endregion
		#region Save
		/// <summary>
		/// Adds all 62 parameters whatever the statement text uses, so the DELETE carries 61
		/// parameters it never references. Boxing a Nullable without a value gives null, so ??
		/// sends DBNull.Value and the column is set to NULL. For example, an unset TopGriglia is
		/// stored as NULL, not 0.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			cmd.Parameters.Add(new SqlParameter("@id",SqlDbType.Int){Value=(object)_id??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Versione",SqlDbType.Float){Value=(object)_Versione??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@instid",SqlDbType.Int){Value=(object)_instid??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@IdRicercaEstesa",SqlDbType.Int){Value=(object)_IdRicercaEstesa??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaAppoggioBackupDb",SqlDbType.NVarChar){Value=(object)_CartellaAppoggioBackupDb??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@DestinazioneBackup",SqlDbType.NVarChar){Value=(object)_DestinazioneBackup??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@MessaggioAvvenutaIndicizzazione",SqlDbType.NVarChar){Value=(object)_MessaggioAvvenutaIndicizzazione??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@PathBaseFileIndicizzati",SqlDbType.NVarChar){Value=(object)_PathBaseFileIndicizzati??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@MessaggioIndicizzazioneNonRiuscita",SqlDbType.NVarChar){Value=(object)_MessaggioIndicizzazioneNonRiuscita??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@Fascicoli_VisibilitaDefault",SqlDbType.NVarChar){Value=(object)_Fascicoli_VisibilitaDefault??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@MaxFileIndicizzatiSuCartella",SqlDbType.Int){Value=(object)_MaxFileIndicizzatiSuCartella??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ComprimiFileInArchiviazione",SqlDbType.NVarChar){Value=(object)_ComprimiFileInArchiviazione??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SogliaCompressione",SqlDbType.Int){Value=(object)_SogliaCompressione??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@MessaggioCompressioneNonRiuscita",SqlDbType.NVarChar){Value=(object)_MessaggioCompressioneNonRiuscita??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@FiltroAutomaticoInRicercaInCategoria",SqlDbType.NVarChar){Value=(object)_FiltroAutomaticoInRicercaInCategoria??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@RicercaAutomaticamenteFascicoli",SqlDbType.NVarChar){Value=(object)_RicercaAutomaticamenteFascicoli??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ValidazioneUtentiBusiness",SqlDbType.NVarChar){Value=(object)_ValidazioneUtentiBusiness??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CartellaAggiornamenti",SqlDbType.NVarChar){Value=(object)_CartellaAggiornamenti??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AggiornamentiAutomatici",SqlDbType.NVarChar){Value=(object)_AggiornamentiAutomatici??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@TopGriglia",SqlDbType.Int){Value=(object)_TopGriglia??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SmtpHost",SqlDbType.NVarChar){Value=(object)_SmtpHost??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SmtpPassword",SqlDbType.NVarChar){Value=(object)_SmtpPassword??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SmtpUserName",SqlDbType.NVarChar){Value=(object)_SmtpUserName??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SmtpPorta",SqlDbType.NVarChar){Value=(object)_SmtpPorta??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CancellaRevisioni",SqlDbType.Int){Value=(object)_CancellaRevisioni??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CancellaRevisioniBatch",SqlDbType.Int){Value=(object)_CancellaRevisioniBatch??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@BloccaModificheRevisioni",SqlDbType.NVarChar){Value=(object)_BloccaModificheRevisioni??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SmtpEmailFrom",SqlDbType.NVarChar){Value=(object)_SmtpEmailFrom??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CodGruppoRicerca",SqlDbType.NVarChar){Value=(object)_CodGruppoRicerca??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@VisualizzaTutteCategorieInRicerca",SqlDbType.NVarChar){Value=(object)_VisualizzaTutteCategorieInRicerca??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ChiudiFormRicerca",SqlDbType.NVarChar){Value=(object)_ChiudiFormRicerca??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ControllaValidazioneXml",SqlDbType.NVarChar){Value=(object)_ControllaValidazioneXml??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaModicheStatoFE",SqlDbType.NVarChar){Value=(object)_AbilitaModicheStatoFE??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NumeroGiorniRecuperoEmail",SqlDbType.Int){Value=(object)_NumeroGiorniRecuperoEmail??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idCategoriaNotifiche",SqlDbType.Int){Value=(object)_idCategoriaNotifiche??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idCategorieAllegati",SqlDbType.Int){Value=(object)_idCategorieAllegati??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CodGruppoSuperWF",SqlDbType.NVarChar){Value=(object)_CodGruppoSuperWF??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaActiveDirectory",SqlDbType.NVarChar){Value=(object)_AbilitaActiveDirectory??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@urlWsDocEasy",SqlDbType.NVarChar){Value=(object)_urlWsDocEasy??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AggiornaStatoDocEasyAutomatico",SqlDbType.NVarChar){Value=(object)_AggiornaStatoDocEasyAutomatico??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@MantieniNomeFileOriginaleInRevisione",SqlDbType.VarChar){Value=(object)_MantieniNomeFileOriginaleInRevisione??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SicurezzaUtente",SqlDbType.NVarChar){Value=(object)_SicurezzaUtente??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SicurezzaPassword",SqlDbType.NVarChar){Value=(object)_SicurezzaPassword??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SicurezzaDominio",SqlDbType.NVarChar){Value=(object)_SicurezzaDominio??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@SicurezzaAbilitata",SqlDbType.NVarChar){Value=(object)_SicurezzaAbilitata??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaCreazioneAnteprime",SqlDbType.NVarChar){Value=(object)_AbilitaCreazioneAnteprime??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CodGruppoProtocollo",SqlDbType.NVarChar){Value=(object)_CodGruppoProtocollo??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ProduttoSoftware",SqlDbType.NVarChar){Value=(object)_ProduttoSoftware??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NomeSoftware",SqlDbType.NVarChar){Value=(object)_NomeSoftware??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaCheckInOut",SqlDbType.NVarChar){Value=(object)_AbilitaCheckInOut??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaCheckInOutFileGrafici",SqlDbType.NVarChar){Value=(object)_AbilitaCheckInOutFileGrafici??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@AbilitaCheckInOutMantieniTipoFile",SqlDbType.NVarChar){Value=(object)_AbilitaCheckInOutMantieniTipoFile??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@CodiceChk",SqlDbType.NVarChar){Value=(object)_CodiceChk??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ConveritaSicurezza",SqlDbType.Int){Value=(object)_ConveritaSicurezza??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@ConveritaSMTP",SqlDbType.Int){Value=(object)_ConveritaSMTP??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idCategoriaManuale",SqlDbType.Int){Value=(object)_idCategoriaManuale??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idCategoriaFePassive",SqlDbType.Int){Value=(object)_idCategoriaFePassive??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@urlWsDocEasyApi",SqlDbType.NVarChar){Value=(object)_urlWsDocEasyApi??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NomeMacchinaDaemonAgg",SqlDbType.NVarChar){Value=(object)_NomeMacchinaDaemonAgg??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@NumeroGiorniRecuperoEmailFePassive",SqlDbType.Int){Value=(object)_NumeroGiorniRecuperoEmailFePassive??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@VersioneComp",SqlDbType.Int){Value=(object)_VersioneComp??DBNull.Value});
			cmd.Parameters.Add(new SqlParameter("@idCategoriaNotifichePassive",SqlDbType.Int){Value=(object)_idCategoriaNotifichePassive??DBNull.Value});
		}
		/// <summary>
		/// Builds a parameterized INSERT of every column, id included, with the VALUES list in the
		/// same order as the column list. The command has no connection and gets one only when
		/// TnetSql.ExecuteNonQuery or a caller runs it.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="INSERT INTO Parametri(id, Versione, instid, IdRicercaEstesa, CartellaAppoggioBackupDb, DestinazioneBackup, MessaggioAvvenutaIndicizzazione, PathBaseFileIndicizzati, MessaggioIndicizzazioneNonRiuscita, Fascicoli_VisibilitaDefault, MaxFileIndicizzatiSuCartella, ComprimiFileInArchiviazione, SogliaCompressione, MessaggioCompressioneNonRiuscita, FiltroAutomaticoInRicercaInCategoria, RicercaAutomaticamenteFascicoli, ValidazioneUtentiBusiness, CartellaAggiornamenti, AggiornamentiAutomatici, TopGriglia, SmtpHost, SmtpPassword, SmtpUserName, SmtpPorta, CancellaRevisioni, CancellaRevisioniBatch, BloccaModificheRevisioni, SmtpEmailFrom, CodGruppoRicerca, VisualizzaTutteCategorieInRicerca, ChiudiFormRicerca, ControllaValidazioneXml, AbilitaModicheStatoFE, NumeroGiorniRecuperoEmail, idCategoriaNotifiche, idCategorieAllegati, CodGruppoSuperWF, AbilitaActiveDirectory, urlWsDocEasy, AggiornaStatoDocEasyAutomatico, MantieniNomeFileOriginaleInRevisione, SicurezzaUtente, SicurezzaPassword, SicurezzaDominio, SicurezzaAbilitata, AbilitaCreazioneAnteprime, CodGruppoProtocollo, ProduttoSoftware, NomeSoftware, AbilitaCheckInOut, AbilitaCheckInOutFileGrafici, AbilitaCheckInOutMantieniTipoFile, CodiceChk, ConveritaSicurezza, ConveritaSMTP, idCategoriaManuale, idCategoriaFePassive, urlWsDocEasyApi, NomeMacchinaDaemonAgg, NumeroGiorniRecuperoEmailFePassive, VersioneComp, idCategoriaNotifichePassive) VALUES (@id, @Versione, @instid, @IdRicercaEstesa, @CartellaAppoggioBackupDb, @DestinazioneBackup, @MessaggioAvvenutaIndicizzazione, @PathBaseFileIndicizzati, @MessaggioIndicizzazioneNonRiuscita, @Fascicoli_VisibilitaDefault, @MaxFileIndicizzatiSuCartella, @ComprimiFileInArchiviazione, @SogliaCompressione, @MessaggioCompressioneNonRiuscita, @FiltroAutomaticoInRicercaInCategoria, @RicercaAutomaticamenteFascicoli, @ValidazioneUtentiBusiness, @CartellaAggiornamenti, @AggiornamentiAutomatici, @TopGriglia, @SmtpHost, @SmtpPassword, @SmtpUserName, @SmtpPorta, @CancellaRevisioni, @CancellaRevisioniBatch, @BloccaModificheRevisioni, @SmtpEmailFrom, @CodGruppoRicerca, @VisualizzaTutteCategorieInRicerca, @ChiudiFormRicerca, @ControllaValidazioneXml, @AbilitaModicheStatoFE, @NumeroGiorniRecuperoEmail, @idCategoriaNotifiche, @idCategorieAllegati, @CodGruppoSuperWF, @AbilitaActiveDirectory, @urlWsDocEasy, @AggiornaStatoDocEasyAutomatico, @MantieniNomeFileOriginaleInRevisione, @SicurezzaUtente, @SicurezzaPassword, @SicurezzaDominio, @SicurezzaAbilitata, @AbilitaCreazioneAnteprime, @CodGruppoProtocollo, @ProduttoSoftware, @NomeSoftware, @AbilitaCheckInOut, @AbilitaCheckInOutFileGrafici, @AbilitaCheckInOutMantieniTipoFile, @CodiceChk, @ConveritaSicurezza, @ConveritaSMTP, @idCategoriaManuale, @idCategoriaFePassive, @urlWsDocEasyApi, @NomeMacchinaDaemonAgg, @NumeroGiorniRecuperoEmailFePassive, @VersioneComp, @idCategoriaNotifichePassive)";
			return cmd;
		}
		/// <summary>
		/// Returns whatever TnetSql.ExecuteNonQuery returns for the command. IsNew stays true
		/// afterwards.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Writes every column except id. A property left null on the object sets its column to
		/// NULL in the row with the matching id.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="UPDATE Parametri SET Versione = @Versione, instid = @instid, IdRicercaEstesa = @IdRicercaEstesa, CartellaAppoggioBackupDb = @CartellaAppoggioBackupDb, DestinazioneBackup = @DestinazioneBackup, MessaggioAvvenutaIndicizzazione = @MessaggioAvvenutaIndicizzazione, PathBaseFileIndicizzati = @PathBaseFileIndicizzati, MessaggioIndicizzazioneNonRiuscita = @MessaggioIndicizzazioneNonRiuscita, Fascicoli_VisibilitaDefault = @Fascicoli_VisibilitaDefault, MaxFileIndicizzatiSuCartella = @MaxFileIndicizzatiSuCartella, ComprimiFileInArchiviazione = @ComprimiFileInArchiviazione, SogliaCompressione = @SogliaCompressione, MessaggioCompressioneNonRiuscita = @MessaggioCompressioneNonRiuscita, FiltroAutomaticoInRicercaInCategoria = @FiltroAutomaticoInRicercaInCategoria, RicercaAutomaticamenteFascicoli = @RicercaAutomaticamenteFascicoli, ValidazioneUtentiBusiness = @ValidazioneUtentiBusiness, CartellaAggiornamenti = @CartellaAggiornamenti, AggiornamentiAutomatici = @AggiornamentiAutomatici, TopGriglia = @TopGriglia, SmtpHost = @SmtpHost, SmtpPassword = @SmtpPassword, SmtpUserName = @SmtpUserName, SmtpPorta = @SmtpPorta, CancellaRevisioni = @CancellaRevisioni, CancellaRevisioniBatch = @CancellaRevisioniBatch, BloccaModificheRevisioni = @BloccaModificheRevisioni, SmtpEmailFrom = @SmtpEmailFrom, CodGruppoRicerca = @CodGruppoRicerca, VisualizzaTutteCategorieInRicerca = @VisualizzaTutteCategorieInRicerca, ChiudiFormRicerca = @ChiudiFormRicerca, ControllaValidazioneXml = @ControllaValidazioneXml, AbilitaModicheStatoFE = @AbilitaModicheStatoFE, NumeroGiorniRecuperoEmail = @NumeroGiorniRecuperoEmail, idCategoriaNotifiche = @idCategoriaNotifiche, idCategorieAllegati = @idCategorieAllegati, CodGruppoSuperWF = @CodGruppoSuperWF, AbilitaActiveDirectory = @AbilitaActiveDirectory, urlWsDocEasy = @urlWsDocEasy, AggiornaStatoDocEasyAutomatico = @AggiornaStatoDocEasyAutomatico, MantieniNomeFileOriginaleInRevisione = @MantieniNomeFileOriginaleInRevisione, SicurezzaUtente = @SicurezzaUtente, SicurezzaPassword = @SicurezzaPassword, SicurezzaDominio = @SicurezzaDominio, SicurezzaAbilitata = @SicurezzaAbilitata, AbilitaCreazioneAnteprime = @AbilitaCreazioneAnteprime, CodGruppoProtocollo = @CodGruppoProtocollo, ProduttoSoftware = @ProduttoSoftware, NomeSoftware = @NomeSoftware, AbilitaCheckInOut = @AbilitaCheckInOut, AbilitaCheckInOutFileGrafici = @AbilitaCheckInOutFileGrafici, AbilitaCheckInOutMantieniTipoFile = @AbilitaCheckInOutMantieniTipoFile, CodiceChk = @CodiceChk, ConveritaSicurezza = @ConveritaSicurezza, ConveritaSMTP = @ConveritaSMTP, idCategoriaManuale = @idCategoriaManuale, idCategoriaFePassive = @idCategoriaFePassive, urlWsDocEasyApi = @urlWsDocEasyApi, NomeMacchinaDaemonAgg = @NomeMacchinaDaemonAgg, NumeroGiorniRecuperoEmailFePassive = @NumeroGiorniRecuperoEmailFePassive, VersioneComp = @VersioneComp, idCategoriaNotifichePassive = @idCategoriaNotifichePassive WHERE id = @id";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			// Deletes by id only.
			cmd.CommandText="DELETE Parametri WHERE id = @id";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// IsNew is read but not changed, so calling Save twice on a new object sends the INSERT
		/// twice with the same id.
		/// </summary>
		public void Save()
		{
			if(IsNew)
			{
				Insert();
			}
			else
			{
				Update();
			}
		}
		/// <summary>
		/// Returns the command Save would run without executing it, so a caller can run it on
		/// another connection or batch it with other commands.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		#endregion
		#region Valori dei parametri
		/// <summary>
		/// Loads the whole table through Parametri_Query with no filter and keeps the first row
		/// returned, or null for an empty table. Every getter below calls this, so each getter call
		/// is a separate query against the database.
		/// </summary>
		private static Parametri GetPrimo()
		{
			Parametri_Collection coll = new Parametri_Query().GetCollection();
			return coll.Count > 0 ? coll[0] : null;
		}
		/// <summary>
		/// These string getters return null both when the table is empty and when the column is
		/// NULL, so the two cases look the same to callers.
		/// </summary>
		public static string GetPathBaseFileIndicizzati() { Parametri p = GetPrimo(); return p == null ? null : p.PathBaseFileIndicizzati; }
		public static string GetSicurezzaUtente() { Parametri p = GetPrimo(); return p == null ? null : p.SicurezzaUtente; }
		public static string GetSicurezzaDominio() { Parametri p = GetPrimo(); return p == null ? null : p.SicurezzaDominio; }
		public static string GetSicurezzaPassword() { Parametri p = GetPrimo(); return p == null ? null : p.SicurezzaPassword; }
		public static string GetComprimiFileInArchiviazione() { Parametri p = GetPrimo(); return p == null ? null : p.ComprimiFileInArchiviazione; }
		public static string GetMessaggioCompressioneNonRiuscita() { Parametri p = GetPrimo(); return p == null ? null : p.MessaggioCompressioneNonRiuscita; }
		public static string GetNomeMacchinaDaemonAgg() { Parametri p = GetPrimo(); return p == null ? null : p.NomeMacchinaDaemonAgg; }
		public static string GetMantieniNomeFileOriginaleInRevisione() { Parametri p = GetPrimo(); return p == null ? null : p.MantieniNomeFileOriginaleInRevisione; }
		public static string GetValidazioneUtentiBusiness() { Parametri p = GetPrimo(); return p == null ? null : p.ValidazioneUtentiBusiness; }
		/// <summary>
		/// These Nullable getters keep a NULL column as null instead of turning it into 0.
		/// </summary>
		public static System.Nullable<int> GetMaxFileIndicizzatiSuCartella() { Parametri p = GetPrimo(); return p == null ? null : p.MaxFileIndicizzatiSuCartella; }
		public static System.Nullable<int> GetSogliaCompressione() { Parametri p = GetPrimo(); return p == null ? null : p.SogliaCompressione; }
		/// <summary>
		/// A Nullable&lt;int&gt; with no value boxes to null, and Convert.ToInt32 of null returns
		/// 0. So an empty table and a NULL TopGriglia both give 0, while a stored 50 gives 50.
		/// </summary>
		public static int GetTopGriglia() { Parametri p = GetPrimo(); return p == null ? 0 : Convert.ToInt32(p.TopGriglia); }
		/// <summary>
		/// Uses the same conversion as GetTopGriglia: no row or a NULL VersioneComp gives 0.
		/// </summary>
		public static int GetVersioneComp() { Parametri p = GetPrimo(); return p == null ? 0 : Convert.ToInt32(p.VersioneComp); }
		/// <summary>
		/// "S".Equals is case-sensitive and returns false for null, so an empty table, a NULL
		/// column and "s" all give false.
		/// </summary>
		public static bool GetSicurezzaAbilitata() { Parametri p = GetPrimo(); return p == null ? false : "S".Equals(p.SicurezzaAbilitata); }
		/// <summary>
		/// Reads only Versione from the first row, so the returned object has every other property
		/// null, including id, and IsNew false. Returns null when ExecuteReader gives no table or
		/// the table has no rows.
		/// </summary>
		public static Parametri GetParametriAggiornamento()
		{
			DataTable dtb = TnetSql.ExecuteReader("select Versione from Parametri");
			if (dtb != null && dtb.Rows.Count > 0)
			{
				Parametri Istanza = new Parametri();
				// A NULL Versione still produces an object, with Versione left null.
				if (dtb.Rows[0]["Versione"] != DBNull.Value) Istanza.Versione = Convert.ToDecimal(dtb.Rows[0]["Versione"]);
				Istanza.IsNew = false;
				return Istanza;
			}
			return null;
		}
		/// <summary>
		/// Sets VersioneComp on every row, because the statement has no WHERE clause. Returns true
		/// once ExecuteNonQuery completes. On any exception it stores ex.ToString() in errore and
		/// returns false; errore is left untouched on success.
		/// </summary>
		public static bool SetVersioneComp(int versione, ref string errore)
		{
			try
			{
				SqlCommand cmd = new SqlCommand("update Parametri set VersioneComp = @versione ");
				// SqlParameter infers the parameter type from the boxed int argument.
				cmd.Parameters.Add(new SqlParameter("@versione", versione));
				TnetSql.ExecuteNonQuery(cmd);
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.ToString();
			}
			return false;
		}
		/// <summary>
		/// Reads CodiceChk from the first row returned and returns null only when there are no
		/// rows. A NULL column holds DBNull.Value, which passes the null check, so its ToString
		/// result, an empty string, is returned instead.
		/// </summary>
		public static string GetCodiceControllo()
		{
			string valore = null;
			DataTable tb = TnetSql.ExecuteReader("select CodiceChk from Parametri");
			if (tb.Rows.Count > 0)
				if (tb.Rows[0]["CodiceChk"] != null)
					valore = tb.Rows[0]["CodiceChk"].ToString();
			return valore;
		}
		/// <summary>
		/// Follows the same pattern as SetVersioneComp: CodiceChk is written on every row, the
		/// method returns true on success, and on failure it returns false with ex.ToString() in
		/// errore.
		/// </summary>
		public static bool SetCodiceControllo(string codice, ref string errore)
		{
			try
			{
				SqlCommand cmd = new SqlCommand("update Parametri set CodiceChk = @codice ");
				cmd.Parameters.Add(new SqlParameter("@codice", codice));
				TnetSql.ExecuteNonQuery(cmd);
				return true;
			}
			catch (Exception ex)
			{
				errore = ex.ToString();
			}
			return false;
		}
		#endregion
	}
}
