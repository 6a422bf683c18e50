/*
 * Maps one BackUpStorico row to an object and holds the routines that archive data from the
 * default database into a second database reached through TnetSql's backup members, and restore it
 * back. Archiving first checks or creates matching structures (CompareStrutturaTabelle,
 * CreaTabelleBase, CreaCategorie), then bulk-copies rows through copy_data and marks or deletes
 * the originals. Lots go through BackUpLotti, which copies folders and calls
 * StoricizzaCategoriaInLotto and StoricizzaRecord inside one backup-side transaction per lot.
 * Restores stage backup rows in the scratch table tmpBackUpRestore on the default side, insert the
 * missing keys, then update the matching rows. The connection state is shared through TnetSql and
 * configured by SetNavigazioneBackUp.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Principal;
using Utility;
namespace DB {
	///<summary>
	/// Classe che rappresenta la tabella [BackUpStorico] del database.
	///</summary>
	///<remarks>
	/// L'insieme delle istanze di questa classe equivale al contenuto della tabella [BackUpStorico]
	///</remarks>
	public class BackUpStorico : EntityGeneric {
		/// <summary>
		/// Column-name constants; each value equals its own name and matches a column read by
		/// GetByReaderRow and written by GetInsertCommand.
		/// </summary>
		public struct Columns {
				public const string IdBAckUp = "IdBAckUp";
				public const string CodiceBackUp = "CodiceBackUp";
				public const string DataEsecuzione = "DataEsecuzione";
				public const string Server = "Server";
				public const string Login = "Login";
				public const string Password = "Password";
				public const string Db = "Db";
				public const string TipoAutenticazione = "TipoAutenticazione";
				public const string CartellaBackupIndicizzati = "CartellaBackupIndicizzati";
				public const string DataInizio = "DataInizio";
				public const string DataFine = "DataFine";
				public const string CategorieFiltroDataCreazione = "CategorieFiltroDataCreazione";
				public const string CategorieFiltroDataModifica = "CategorieFiltroDataModifica";
				public const string CategoriaCancellaRecord = "CategoriaCancellaRecord";
				public const string ElencoCodiciCategorie = "ElencoCodiciCategorie";
				public const string FascicoliStoricizzaManuali = "FascicoliStoricizzaManuali";
				public const string FascicoliStoricizzaAutomatici = "FascicoliStoricizzaAutomatici";
				public const string FascicoliFiltroDataApertura = "FascicoliFiltroDataApertura";
				public const string FascicoliFiltroDataChiusura = "FascicoliFiltroDataChiusura";
				public const string FascicoloCancellaNonVuoto = "FascicoloCancellaNonVuoto";
				public const string FascicoliStoricizza = "FascicoliStoricizza";
				public const string LottiStoricizza = "LottiStoricizza";
				public const string LottiCancellaDaDb = "LottiCancellaDaDb";
				public const string TabelleDiBaseStoricizza = "TabelleDiBaseStoricizza";
				public const string LogElaborazione = "LogElaborazione";
				public const string DBCorrente = "DBCorrente";
		}
		
		///<summary>
		/// Enumerazione per la gestione delle colonne fittizie
		///</summary>
		public struct ColumnsFix {
				/// <summary>
				/// Names of the text properties that expose DataEsecuzione, DataInizio and DataFine
				/// through TnetConvert; they have no column of their own in the INSERT or UPDATE
				/// text.
				/// </summary>
				public const string DataEsecuzione_Str = "DataEsecuzione_Str";
				public const string DataInizio_Str = "DataInizio_Str";
				public const string DataFine_Str = "DataFine_Str";
		}
		
		#region Private Fields
		/// <summary>
		/// Nullable backing fields: null here is sent as DBNull by AddParameters, and a DBNull
		/// column leaves the field null in GetByReaderRow.
		/// </summary>
		private Int32? _IdBAckUp;
		private String _CodiceBackUp;
		private DateTime? _DataEsecuzione;
		private String _Server;
		private String _Login;
		private String _Password;
		private String _Db;
		private String _TipoAutenticazione;
		private String _CartellaBackupIndicizzati;
		private DateTime? _DataInizio;
		private DateTime? _DataFine;
		private String _CategorieFiltroDataCreazione;
		private String _CategorieFiltroDataModifica;
		private String _CategoriaCancellaRecord;
		private String _ElencoCodiciCategorie;
		private String _FascicoliStoricizzaManuali;
		private String _FascicoliStoricizzaAutomatici;
		private String _FascicoliFiltroDataApertura;
		private String _FascicoliFiltroDataChiusura;
		private String _FascicoloCancellaNonVuoto;
		private String _FascicoliStoricizza;
		private String _LottiStoricizza;
		private String _LottiCancellaDaDb;
		private String _TabelleDiBaseStoricizza;
		private String _LogElaborazione;
		private String _DBCorrente;
		/// <summary>
		/// Chooses INSERT or UPDATE in Save and GetSaveCommand; the constructor sets it true and
		/// GetByReaderRow sets it false.
		/// </summary>
		private bool _IsNew;
		#endregion
		#region Public Properties
		public Int32? IdBAckUp {
			get {
				return _IdBAckUp;
			}
			set {
				_IdBAckUp = value;
			}
		}
		public String CodiceBackUp {
			get {
				return _CodiceBackUp;
			}
			set {
				_CodiceBackUp = value;
			}
		}
		public DateTime? DataEsecuzione {
			get {
				return _DataEsecuzione;
			}
			set {
				_DataEsecuzione = value;
			}
		}
		/// <summary>
		/// Text view of DataEsecuzione: the getter formats through TnetConvert.ToDataString and the
		/// setter stores the result of TnetConvert.ToDatetimeOrNull, so both properties share the
		/// same field.
		/// </summary>
		public String DataEsecuzione_Str {
			get {
				return TnetConvert.ToDataString( _DataEsecuzione);
			}
			set {
				_DataEsecuzione =TnetConvert.ToDatetimeOrNull( value);
			}
		}
		public String Server {
			get {
				return _Server;
			}
			set {
				_Server = value;
			}
		}
		public String Login {
			get {
				return _Login;
			}
			set {
				_Login = value;
			}
		}
		public String Password {
			get {
				return _Password;
			}
			set {
				_Password = value;
			}
		}
		public String Db {
			get {
				return _Db;
			}
			set {
				_Db = value;
			}
		}
		public String TipoAutenticazione {
			get {
				return _TipoAutenticazione;
			}
			set {
				_TipoAutenticazione = value;
			}
		}
		public String CartellaBackupIndicizzati {
			get {
				return _CartellaBackupIndicizzati;
			}
			set {
				_CartellaBackupIndicizzati = value;
			}
		}
		public DateTime? DataInizio {
			get {
				return _DataInizio;
			}
			set {
				_DataInizio = value;
			}
		}
		/// <summary>
		/// Same text mapping as DataEsecuzione_Str, over _DataInizio.
		/// </summary>
		public String DataInizio_Str {
			get {
				return TnetConvert.ToDataString( _DataInizio);
			}
			set {
				_DataInizio =TnetConvert.ToDatetimeOrNull( value);
			}
		}
		public DateTime? DataFine {
			get {
				return _DataFine;
			}
			set {
				_DataFine = value;
			}
		}
		/// <summary>
		/// Same text mapping as DataEsecuzione_Str, over _DataFine.
		/// </summary>
		public String DataFine_Str {
			get {
				return TnetConvert.ToDataString( _DataFine);
			}
			set {
				_DataFine =TnetConvert.ToDatetimeOrNull( value);
			}
		}
		public String CategorieFiltroDataCreazione {
			get {
				return _CategorieFiltroDataCreazione;
			}
			set {
				_CategorieFiltroDataCreazione = value;
			}
		}
		public String CategorieFiltroDataModifica {
			get {
				return _CategorieFiltroDataModifica;
			}
			set {
				_CategorieFiltroDataModifica = value;
			}
		}
		public String CategoriaCancellaRecord {
			get {
				return _CategoriaCancellaRecord;
			}
			set {
				_CategoriaCancellaRecord = value;
			}
		}
		public String ElencoCodiciCategorie {
			get {
				return _ElencoCodiciCategorie;
			}
			set {
				_ElencoCodiciCategorie = value;
			}
		}
		public String FascicoliStoricizzaManuali {
			get {
				return _FascicoliStoricizzaManuali;
			}
			set {
				_FascicoliStoricizzaManuali = value;
			}
		}
		public String FascicoliStoricizzaAutomatici {
			get {
				return _FascicoliStoricizzaAutomatici;
			}
			set {
				_FascicoliStoricizzaAutomatici = value;
			}
		}
		public String FascicoliFiltroDataApertura {
			get {
				return _FascicoliFiltroDataApertura;
			}
			set {
				_FascicoliFiltroDataApertura = value;
			}
		}
		public String FascicoliFiltroDataChiusura {
			get {
				return _FascicoliFiltroDataChiusura;
			}
			set {
				_FascicoliFiltroDataChiusura = value;
			}
		}
		public String FascicoloCancellaNonVuoto {
			get {
				return _FascicoloCancellaNonVuoto;
			}
			set {
				_FascicoloCancellaNonVuoto = value;
			}
		}
		public String FascicoliStoricizza {
			get {
				return _FascicoliStoricizza;
			}
			set {
				_FascicoliStoricizza = value;
			}
		}
		public String LottiStoricizza {
			get {
				return _LottiStoricizza;
			}
			set {
				_LottiStoricizza = value;
			}
		}
		public String LottiCancellaDaDb {
			get {
				return _LottiCancellaDaDb;
			}
			set {
				_LottiCancellaDaDb = value;
			}
		}
		public String TabelleDiBaseStoricizza {
			get {
				return _TabelleDiBaseStoricizza;
			}
			set {
				_TabelleDiBaseStoricizza = value;
			}
		}
		public String LogElaborazione {
			get {
				return _LogElaborazione;
			}
			set {
				_LogElaborazione = value;
			}
		}
		/// <summary>
		/// GetCodiceBAckUpCorrente looks for the row whose DBCorrente is 'S'; Verifica limits the
		/// field to one character.
		/// </summary>
		public String DBCorrente {
			get {
				return _DBCorrente;
			}
			set {
				_DBCorrente = value;
			}
		}
		/// <summary>
		/// Non-nullable view of the key: Convert.ToInt32 turns a null id into 0, and any conversion
		/// failure also yields 0.
		/// </summary>
		public int NN_IdBAckUp {
			get {
				try {
					return Convert.ToInt32(_IdBAckUp);
				} catch {
					return 0;
				};
			}
		}
		/// <summary>
		/// Non-nullable view of DataEsecuzione; when Convert.ToDateTime throws, the fixed fallback
		/// date built in the catch is returned. NN_DataInizio and NN_DataFine follow the same
		/// pattern.
		/// </summary>
		public DateTime NN_DataEsecuzione {
			get {
				try {
					return Convert.ToDateTime(_DataEsecuzione);
				} catch {
					return new DateTime(1900,1,1);
				};
			}
		}
		public DateTime NN_DataInizio {
			get {
				try {
					return Convert.ToDateTime(_DataInizio);
				} catch {
					return new DateTime(1900,1,1);
				};
			}
		}
		public DateTime NN_DataFine {
			get {
				try {
					return Convert.ToDateTime(_DataFine);
				} catch {
					return new DateTime(1900,1,1);
				};
			}
		}
		public bool IsNew {
			get {
				return _IsNew;
			}
			set {
				_IsNew = value;
			}
		}
		#endregion
		
		#region Constructors
		/// <summary>
		/// New instances start with IsNew true, so Save on them issues an INSERT.
		/// </summary>
		public BackUpStorico() : base() {
			_IsNew = true;
		}
		#endregion
		
		#region Generazione automatica
		/// <summary>
		/// Builds one entity from the reader's current row. Every column is read by name, so the
		/// query must return all of them, as SELECT * does; a missing column makes the indexer
		/// throw. A DBNull column leaves the field null, and IsNew is cleared last so a later Save
		/// updates instead of inserting.
		/// </summary>
		private static BackUpStorico GetByReaderRow(SqlDataReader rd) {
			BackUpStorico res = new BackUpStorico();
			if (rd["IdBAckUp"] != DBNull.Value) {
				res.IdBAckUp = Convert.ToInt32(rd["IdBAckUp"]);
			}
			
			if (rd["CodiceBackUp"] != DBNull.Value) {
				res.CodiceBackUp = Convert.ToString(rd["CodiceBackUp"]);
			}
			
			if (rd["DataEsecuzione"] != DBNull.Value) {
				res.DataEsecuzione = Convert.ToDateTime(rd["DataEsecuzione"]);
			}
			
			if (rd["Server"] != DBNull.Value) {
				res.Server = Convert.ToString(rd["Server"]);
			}
			
			if (rd["Login"] != DBNull.Value) {
				res.Login = Convert.ToString(rd["Login"]);
			}
			
			if (rd["Password"] != DBNull.Value) {
				res.Password = Convert.ToString(rd["Password"]);
			}
			
			if (rd["Db"] != DBNull.Value) {
				res.Db = Convert.ToString(rd["Db"]);
			}
			
			if (rd["TipoAutenticazione"] != DBNull.Value) {
				res.TipoAutenticazione = Convert.ToString(rd["TipoAutenticazione"]);
			}
			
			if (rd["CartellaBackupIndicizzati"] != DBNull.Value) {
				res.CartellaBackupIndicizzati = Convert.ToString(rd["CartellaBackupIndicizzati"]);
			}
			
			if (rd["DataInizio"] != DBNull.Value) {
				res.DataInizio = Convert.ToDateTime(rd["DataInizio"]);
			}
			
			if (rd["DataFine"] != DBNull.Value) {
				res.DataFine = Convert.ToDateTime(rd["DataFine"]);
			}
			
			if (rd["CategorieFiltroDataCreazione"] != DBNull.Value) {
				res.CategorieFiltroDataCreazione = Convert.ToString(rd["CategorieFiltroDataCreazione"]);
			}
			
			if (rd["CategorieFiltroDataModifica"] != DBNull.Value) {
				res.CategorieFiltroDataModifica = Convert.ToString(rd["CategorieFiltroDataModifica"]);
			}
			
			if (rd["CategoriaCancellaRecord"] != DBNull.Value) {
				res.CategoriaCancellaRecord = Convert.ToString(rd["CategoriaCancellaRecord"]);
			}
			
			if (rd["ElencoCodiciCategorie"] != DBNull.Value) {
				res.ElencoCodiciCategorie = Convert.ToString(rd["ElencoCodiciCategorie"]);
			}
			
			if (rd["FascicoliStoricizzaManuali"] != DBNull.Value) {
				res.FascicoliStoricizzaManuali = Convert.ToString(rd["FascicoliStoricizzaManuali"]);
			}
			
			if (rd["FascicoliStoricizzaAutomatici"] != DBNull.Value) {
				res.FascicoliStoricizzaAutomatici = Convert.ToString(rd["FascicoliStoricizzaAutomatici"]);
			}
			
			if (rd["FascicoliFiltroDataApertura"] != DBNull.Value) {
				res.FascicoliFiltroDataApertura = Convert.ToString(rd["FascicoliFiltroDataApertura"]);
			}
			
			if (rd["FascicoliFiltroDataChiusura"] != DBNull.Value) {
				res.FascicoliFiltroDataChiusura = Convert.ToString(rd["FascicoliFiltroDataChiusura"]);
			}
			
			if (rd["FascicoloCancellaNonVuoto"] != DBNull.Value) {
				res.FascicoloCancellaNonVuoto = Convert.ToString(rd["FascicoloCancellaNonVuoto"]);
			}
			
			if (rd["FascicoliStoricizza"] != DBNull.Value) {
				res.FascicoliStoricizza = Convert.ToString(rd["FascicoliStoricizza"]);
			}
			
			if (rd["LottiStoricizza"] != DBNull.Value) {
				res.LottiStoricizza = Convert.ToString(rd["LottiStoricizza"]);
			}
			
			if (rd["LottiCancellaDaDb"] != DBNull.Value) {
				res.LottiCancellaDaDb = Convert.ToString(rd["LottiCancellaDaDb"]);
			}
			
			if (rd["TabelleDiBaseStoricizza"] != DBNull.Value) {
				res.TabelleDiBaseStoricizza = Convert.ToString(rd["TabelleDiBaseStoricizza"]);
			}
			
			if (rd["LogElaborazione"] != DBNull.Value) {
				res.LogElaborazione = Convert.ToString(rd["LogElaborazione"]);
			}
			
			if (rd["DBCorrente"] != DBNull.Value) {
				res.DBCorrente = Convert.ToString(rd["DBCorrente"]);
			}
			
			res.IsNew = false;
			return res;
		}
	
	
		/// <summary>
		/// Loads every row through GetByDataReader, which opens and closes its own connection.
		/// </summary>
		public static BackUpStorico_Collection GetAllCollection() {
			SqlCommand cmd = new SqlCommand("SELECT * FROM BackUpStorico ");
			return GetByDataReader(cmd);
		}
	
	
		/// <summary>
		/// ColsOrder is appended verbatim after ORDER BY, so it must be a valid order list such as
		/// "DataEsecuzione DESC"; an empty value leaves a bare ORDER BY and the query fails.
		/// </summary>
		public static BackUpStorico_Collection GetAllCollection_Ord(String ColsOrder) {
			SqlCommand cmd = new SqlCommand("SELECT * FROM BackUpStorico ORDER BY " + ColsOrder + " ");
			return GetByDataReader(cmd);
		}
	
		/// <summary>
		/// Same rows as GetAllCollection, returned as a DataTable by TnetSql.ExecuteReader without
		/// building entities.
		/// </summary>
		public static DataTable GetAllDatatable() {
			return TnetSql.ExecuteReader("SELECT * FROM BackUpStorico");
		}
		
		/// <summary>
		/// DataTable counterpart of GetAllCollection_Ord, with the same verbatim ORDER BY text.
		/// </summary>
		public static DataTable GetAllDatatable_Ord(String ColsOrder) {
			return TnetSql.ExecuteReader("SELECT * FROM BackUpStorico ORDER BY " + ColsOrder + " ");
		}
	
		/// <summary>
		/// Runs any command on a fresh connection from TnetSql.ConnectionString, replacing whatever
		/// connection the command carried, and maps each row through GetByReaderRow. Reader and
		/// connection are closed in finally, so an exception still releases them; both catch blocks
		/// rethrow a plain Exception holding the original as InnerException. An empty result gives
		/// an empty collection.
		/// </summary>
		public static BackUpStorico_Collection GetByDataReader(SqlCommand cmd) {
			BackUpStorico_Collection res = new BackUpStorico_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			
			cmd.Connection = conn;
			conn.Open();
			
			// Only the first row is probed for a totaleRigheQuery column; when the query does not
			// return it the indexer throws, the empty catch swallows that, and
			// TotaleRighePerPaginazione keeps its default.
			bool assegnataQuantitaRighe=true;
			
			try {
				rd = cmd.ExecuteReader();
				while (rd.Read()) {
				
				if (assegnataQuantitaRighe) {
						assegnataQuantitaRighe=false;
						try {
							res.TotaleRighePerPaginazione=(int)rd["totaleRigheQuery"];
						}catch{
						};
					};
				res.Add(GetByReaderRow(rd));
				};
			} catch (SqlException ex) {
				throw new Exception(ex.Message, ex);
			} catch (Exception ex) {
				throw new Exception(ex.Message, ex);
			} finally {
				if (rd != null && !rd.IsClosed) {
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return res;
		}
	
		/// <summary>
		/// Looks the row up by key through BackUpStorico_Query and returns the first match, or null
		/// when none exists.
		/// </summary>
		public static BackUpStorico GetByPk(Object par_IdBAckUp) {
			BackUpStorico_Query Qsel = new BackUpStorico_Query();
			Qsel.AddWhereUguale("IdBAckUp", par_IdBAckUp);
			
			BackUpStorico_Collection coll = Qsel.GetCollection();
			if (coll.Count>0) {
				return coll[0];
			} else {
				return null;
			}
		}
		
		private void AddParameters(SqlCommand cmd) {
			SqlParameter param;
			
			
			
			
			if (_IdBAckUp == null) {
				param = new SqlParameter("@IdBAckUp", DBNull.Value);
			} else {
				param = new SqlParameter("@IdBAckUp", _IdBAckUp);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			
			
			
			if (_CodiceBackUp == null) {
				param = new SqlParameter("@CodiceBackUp", DBNull.Value);
			} else {
				param = new SqlParameter("@CodiceBackUp", _CodiceBackUp);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_DataEsecuzione == null) {
				param = new SqlParameter("@DataEsecuzione", DBNull.Value);
			} else {
				param = new SqlParameter("@DataEsecuzione", _DataEsecuzione);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			
			
			if (_Server == null) {
				param = new SqlParameter("@Server", DBNull.Value);
			} else {
				param = new SqlParameter("@Server", _Server);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_Login == null) {
				param = new SqlParameter("@Login", DBNull.Value);
			} else {
				param = new SqlParameter("@Login", _Login);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_Password == null) {
				param = new SqlParameter("@Password", DBNull.Value);
			} else {
				param = new SqlParameter("@Password", _Password);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_Db == null) {
				param = new SqlParameter("@Db", DBNull.Value);
			} else {
				param = new SqlParameter("@Db", _Db);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_TipoAutenticazione == null) {
				param = new SqlParameter("@TipoAutenticazione", DBNull.Value);
			} else {
				param = new SqlParameter("@TipoAutenticazione", _TipoAutenticazione);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_CartellaBackupIndicizzati == null) {
				param = new SqlParameter("@CartellaBackupIndicizzati", DBNull.Value);
			} else {
				param = new SqlParameter("@CartellaBackupIndicizzati", _CartellaBackupIndicizzati);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_DataInizio == null) {
				param = new SqlParameter("@DataInizio", DBNull.Value);
			} else {
				param = new SqlParameter("@DataInizio", _DataInizio);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			
			
			if (_DataFine == null) {
				param = new SqlParameter("@DataFine", DBNull.Value);
			} else {
				param = new SqlParameter("@DataFine", _DataFine);
			}
			param.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(param);
			
			
			
			if (_CategorieFiltroDataCreazione == null) {
				param = new SqlParameter("@CategorieFiltroDataCreazione", DBNull.Value);
			} else {
				param = new SqlParameter("@CategorieFiltroDataCreazione", _CategorieFiltroDataCreazione);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_CategorieFiltroDataModifica == null) {
				param = new SqlParameter("@CategorieFiltroDataModifica", DBNull.Value);
			} else {
				param = new SqlParameter("@CategorieFiltroDataModifica", _CategorieFiltroDataModifica);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_CategoriaCancellaRecord == null) {
				param = new SqlParameter("@CategoriaCancellaRecord", DBNull.Value);
			} else {
				param = new SqlParameter("@CategoriaCancellaRecord", _CategoriaCancellaRecord);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_ElencoCodiciCategorie == null) {
				param = new SqlParameter("@ElencoCodiciCategorie", DBNull.Value);
			} else {
				param = new SqlParameter("@ElencoCodiciCategorie", _ElencoCodiciCategorie);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoliStoricizzaManuali == null) {
				param = new SqlParameter("@FascicoliStoricizzaManuali", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoliStoricizzaManuali", _FascicoliStoricizzaManuali);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoliStoricizzaAutomatici == null) {
				param = new SqlParameter("@FascicoliStoricizzaAutomatici", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoliStoricizzaAutomatici", _FascicoliStoricizzaAutomatici);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoliFiltroDataApertura == null) {
				param = new SqlParameter("@FascicoliFiltroDataApertura", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoliFiltroDataApertura", _FascicoliFiltroDataApertura);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoliFiltroDataChiusura == null) {
				param = new SqlParameter("@FascicoliFiltroDataChiusura", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoliFiltroDataChiusura", _FascicoliFiltroDataChiusura);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoloCancellaNonVuoto == null) {
				param = new SqlParameter("@FascicoloCancellaNonVuoto", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoloCancellaNonVuoto", _FascicoloCancellaNonVuoto);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_FascicoliStoricizza == null) {
				param = new SqlParameter("@FascicoliStoricizza", DBNull.Value);
			} else {
				param = new SqlParameter("@FascicoliStoricizza", _FascicoliStoricizza);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_LottiStoricizza == null) {
				param = new SqlParameter("@LottiStoricizza", DBNull.Value);
			} else {
				param = new SqlParameter("@LottiStoricizza", _LottiStoricizza);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_LottiCancellaDaDb == null) {
				param = new SqlParameter("@LottiCancellaDaDb", DBNull.Value);
			} else {
				param = new SqlParameter("@LottiCancellaDaDb", _LottiCancellaDaDb);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_TabelleDiBaseStoricizza == null) {
				param = new SqlParameter("@TabelleDiBaseStoricizza", DBNull.Value);
			} else {
				param = new SqlParameter("@TabelleDiBaseStoricizza", _TabelleDiBaseStoricizza);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_LogElaborazione == null) {
				param = new SqlParameter("@LogElaborazione", DBNull.Value);
			} else {
				param = new SqlParameter("@LogElaborazione", _LogElaborazione);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
			
			if (_DBCorrente == null) {
				param = new SqlParameter("@DBCorrente", DBNull.Value);
			} else {
				param = new SqlParameter("@DBCorrente", _DBCorrente);
			}
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			
			
		}
				
		/// <summary>
		/// Runs Verifica before building the command, so an oversized string throws before any SQL
		/// exists. The key is written from IdBAckUp, so its value comes from the caller rather than
		/// the database; GetMax gives the highest existing id, or 0 on an empty table.
		/// </summary>
		public SqlCommand GetInsertCommand() {
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BackUpStorico(IdBAckUp, CodiceBackUp, DataEsecuzione, Server, Login, Password, Db, TipoAutenticazione, CartellaBackupIndicizzati, DataInizio, DataFine, CategorieFiltroDataCreazione, CategorieFiltroDataModifica, CategoriaCancellaRecord, ElencoCodiciCategorie, FascicoliStoricizzaManuali, FascicoliStoricizzaAutomatici, FascicoliFiltroDataApertura, FascicoliFiltroDataChiusura, FascicoloCancellaNonVuoto, FascicoliStoricizza, LottiStoricizza, LottiCancellaDaDb, TabelleDiBaseStoricizza, LogElaborazione, DBCorrente) VALUES (@IdBAckUp, @CodiceBackUp, @DataEsecuzione, @Server, @Login, @Password, @Db, @TipoAutenticazione, @CartellaBackupIndicizzati, @DataInizio, @DataFine, @CategorieFiltroDataCreazione, @CategorieFiltroDataModifica, @CategoriaCancellaRecord, @ElencoCodiciCategorie, @FascicoliStoricizzaManuali, @FascicoliStoricizzaAutomatici, @FascicoliFiltroDataApertura, @FascicoliFiltroDataChiusura, @FascicoloCancellaNonVuoto, @FascicoliStoricizza, @LottiStoricizza, @LottiCancellaDaDb, @TabelleDiBaseStoricizza, @LogElaborazione, @DBCorrente)";
			return cmd;
		}
		
		/// <summary>
		/// Runs GetInsertCommand through TnetSql.ExecuteNonQuery and passes its return value back;
		/// IsNew is left as it was.
		/// </summary>
		public int Insert() {
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		
		public SqlCommand GetUpdateCommand() {
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE BackUpStorico SET CodiceBackUp = @CodiceBackUp,DataEsecuzione = @DataEsecuzione,Server = @Server,Login = @Login,Password = @Password,Db = @Db,TipoAutenticazione = @TipoAutenticazione,CartellaBackupIndicizzati = @CartellaBackupIndicizzati,DataInizio = @DataInizio,DataFine = @DataFine,CategorieFiltroDataCreazione = @CategorieFiltroDataCreazione,CategorieFiltroDataModifica = @CategorieFiltroDataModifica,CategoriaCancellaRecord = @CategoriaCancellaRecord,ElencoCodiciCategorie = @ElencoCodiciCategorie,FascicoliStoricizzaManuali = @FascicoliStoricizzaManuali,FascicoliStoricizzaAutomatici = @FascicoliStoricizzaAutomatici,FascicoliFiltroDataApertura = @FascicoliFiltroDataApertura,FascicoliFiltroDataChiusura = @FascicoliFiltroDataChiusura,FascicoloCancellaNonVuoto = @FascicoloCancellaNonVuoto,FascicoliStoricizza = @FascicoliStoricizza,LottiStoricizza = @LottiStoricizza,LottiCancellaDaDb = @LottiCancellaDaDb,TabelleDiBaseStoricizza = @TabelleDiBaseStoricizza,LogElaborazione = @LogElaborazione,DBCorrente = @DBCorrente WHERE IdBAckUp = @IdBAckUp";
			return cmd;
		}
		
		public int Update() {
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		
		/// <summary>
		/// Deletes by key only. A null IdBAckUp is sent as DBNull, and under the default ANSI_NULLS
		/// setting "= NULL" matches no row, so nothing is deleted.
		/// </summary>
		public SqlCommand GetDeleteCommand() {
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (_IdBAckUp == null) {
				param = new SqlParameter("@IdBAckUp", DBNull.Value);
			} else {
				param = new SqlParameter("@IdBAckUp", _IdBAckUp);
			}
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE BackUpStorico WHERE IdBAckUp = @IdBAckUp";
			return cmd;
		}
		
		public int Delete() {
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		
		/// <summary>
		/// IsNew alone selects the branch: instances from the constructor insert, instances loaded
		/// by GetByReaderRow update.
		/// </summary>
		public void Save() {
			if (IsNew) {
				Insert();
			} else {
				Update();
			}
		}
		
		/// <summary>
		/// Same choice as Save, but the command is returned without being executed.
		/// </summary>
		public SqlCommand GetSaveCommand() {
			if (IsNew) {
				return GetInsertCommand();
			} else {
				return GetUpdateCommand();
			}
		}
		
		/// <summary>
		/// Checks each string field against its column width and throws on the first that is too
		/// long, in declaration order; null and empty values are skipped. Example: a 101-character
		/// Server throws with the Server message unless CodiceBackUp already failed. The limits are
		/// the ones GetLength returns; LogElaborazione is not checked here.
		/// </summary>
		private void Verifica() {
			if (!string.IsNullOrEmpty(_CodiceBackUp) && _CodiceBackUp.Length > 50) {
				throw new Exception("Campo CodiceBackUp: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Server) && _Server.Length > 100) {
				throw new Exception("Campo Server: la lunghezza eccede i 100 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Login) && _Login.Length > 100) {
				throw new Exception("Campo Login: la lunghezza eccede i 100 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Password) && _Password.Length > 500) {
				throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_Db) && _Db.Length > 100) {
				throw new Exception("Campo Db: la lunghezza eccede i 100 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_TipoAutenticazione) && _TipoAutenticazione.Length > 100) {
				throw new Exception("Campo TipoAutenticazione: la lunghezza eccede i 100 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CartellaBackupIndicizzati) && _CartellaBackupIndicizzati.Length > 255) {
				throw new Exception("Campo CartellaBackupIndicizzati: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CategorieFiltroDataCreazione) && _CategorieFiltroDataCreazione.Length > 1) {
				throw new Exception("Campo CategorieFiltroDataCreazione: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CategorieFiltroDataModifica) && _CategorieFiltroDataModifica.Length > 1) {
				throw new Exception("Campo CategorieFiltroDataModifica: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_CategoriaCancellaRecord) && _CategoriaCancellaRecord.Length > 1) {
				throw new Exception("Campo CategoriaCancellaRecord: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_ElencoCodiciCategorie) && _ElencoCodiciCategorie.Length > 255) {
				throw new Exception("Campo ElencoCodiciCategorie: la lunghezza eccede i 255 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizzaManuali) && _FascicoliStoricizzaManuali.Length > 1) {
				throw new Exception("Campo FascicoliStoricizzaManuali: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizzaAutomatici) && _FascicoliStoricizzaAutomatici.Length > 1) {
				throw new Exception("Campo FascicoliStoricizzaAutomatici: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoliFiltroDataApertura) && _FascicoliFiltroDataApertura.Length > 1) {
				throw new Exception("Campo FascicoliFiltroDataApertura: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoliFiltroDataChiusura) && _FascicoliFiltroDataChiusura.Length > 1) {
				throw new Exception("Campo FascicoliFiltroDataChiusura: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoloCancellaNonVuoto) && _FascicoloCancellaNonVuoto.Length > 1) {
				throw new Exception("Campo FascicoloCancellaNonVuoto: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_FascicoliStoricizza) && _FascicoliStoricizza.Length > 1) {
				throw new Exception("Campo FascicoliStoricizza: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_LottiStoricizza) && _LottiStoricizza.Length > 1) {
				throw new Exception("Campo LottiStoricizza: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_LottiCancellaDaDb) && _LottiCancellaDaDb.Length > 1) {
				throw new Exception("Campo LottiCancellaDaDb: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_TabelleDiBaseStoricizza) && _TabelleDiBaseStoricizza.Length > 1) {
				throw new Exception("Campo TabelleDiBaseStoricizza: la lunghezza eccede i 1 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_DBCorrente) && _DBCorrente.Length > 1) {
				throw new Exception("Campo DBCorrente: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		
		/// <summary>
		/// Returns the maximum length of a string column by name, with the same numbers Verifica
		/// enforces. LogElaborazione gives 0, and every other name, including IdBAckUp and the date
		/// columns, gives -1. Matching is exact and case-sensitive, so "server" also gives -1.
		/// </summary>
		public static int  GetLength(string campo) {
			if (campo=="CodiceBackUp") return 50;
			if (campo=="Server") return 100;
			if (campo=="Login") return 100;
			if (campo=="Password") return 500;
			if (campo=="Db") return 100;
			if (campo=="TipoAutenticazione") return 100;
			if (campo=="CartellaBackupIndicizzati") return 255;
			if (campo=="CategorieFiltroDataCreazione") return 1;
			if (campo=="CategorieFiltroDataModifica") return 1;
			if (campo=="CategoriaCancellaRecord") return 1;
			if (campo=="ElencoCodiciCategorie") return 255;
			if (campo=="FascicoliStoricizzaManuali") return 1;
			if (campo=="FascicoliStoricizzaAutomatici") return 1;
			if (campo=="FascicoliFiltroDataApertura") return 1;
			if (campo=="FascicoliFiltroDataChiusura") return 1;
			if (campo=="FascicoloCancellaNonVuoto") return 1;
			if (campo=="FascicoliStoricizza") return 1;
			if (campo=="LottiStoricizza") return 1;
			if (campo=="LottiCancellaDaDb") return 1;
			if (campo=="TabelleDiBaseStoricizza") return 1;
			if (campo=="LogElaborazione") return 0;
			if (campo=="DBCorrente") return 1;
			
				
			return -1;
		}
		
		
		#endregion
		#region Custom Methods
	
		/// <summary>
		/// Restituisce il valore massimo dell'Id del back up
		/// </summary>
		/// <returns></returns>
		public static int GetMax()
		{
			// isnull turns the MAX over an empty table into 0; Field<int> requires the column to
			// arrive as an int, otherwise it throws.
			var query = " SELECT  isnull(max(IdBAckUp),0) AS massimo FROM  BackUpStorico ";
			return Convert.ToInt32(TnetSql.ExecuteReader(query).Rows[0].Field<int>(0).ToString());			
		}
		#region CONFIGURAZIONE ECCEZIONI
		/// <summary>
		/// Setta la connessione di Back Up
		/// </summary>
		/// <param name="NomeServer"></param>
		/// <param name="NomeDb"></param>
		/// <param name="login"></param>
		/// <param name="Password"></param>
		/// <param name="TipoConnessione"></param>
		public static void SetNavigazioneBackUp(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione)
		{
			// Static wrapper: the five values go unchanged to TnetSql, and nothing is stored on
			// BackUpStorico itself.
			TnetSql.SetConnessioneBackUp(NomeServer, NomeDb, login, Password, TipoConnessione);
		}

		public static void ResetConnessioneBackUp()
		{
			// Delegates to TnetSql.ResetConnessioneBackUp without arguments.
			TnetSql.ResetConnessioneBackUp();
		} 
		#endregion

		#region PRENDI DATI
		/// <summary>
		///  Restituisce la versione del databse
		/// </summary>
		/// <param name="NomeServer"></param>
		/// <param name="NomeDb"></param>
		/// <param name="login"></param>
		/// <param name="Password"></param>
		/// <param name="TipoConnessione"></param>
		/// <param name="versioneDb"></param>
		/// <param name="error"> (out) </param>
		/// <returns> Ritorna true se la versione db è stata trovata</returns>
		public static bool versioneDb(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione,out double versioneDb,out string error)
		{
			// Both out values are set before anything can fail, so callers read 0 and an empty
			// error when the catch returns false.
			versioneDb = 0;
			error = "";
			try
			{
				// The connection string is built and tested first; an invalid one returns false
				// with the error text set, while any later failure returns false with error still
				// empty.
				string constr = TnetSql.getStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
				if (!TnetSql.TestStringaConnessione(constr))
				{
					error = "Connessione non valida.";
					return false;
				}
				var query = "SELECT  Versione  FROM  Parametri";
				DataTable dt = TnetSql.ExecuteReader(query, string.Empty, constr);
				// Only the first column of the first row is parsed. double.TryParse uses the
				// current culture, so "1.5" and "1,5" read differently depending on the decimal
				// separator; a value that does not parse returns false with versioneDb at 0.
				if (dt != null && dt.Rows.Count > 0 && double.TryParse(dt.Rows[0][0].ToString(),out versioneDb))
				{
					return true;
				}
				else
					return false;
			}
			catch (Exception)
			{
				return false;
			   
			}
		}

		/// <summary>
		/// Metodo di ricerca per la chiave primaria [Codice] della tabella [BackUpStorico].
		/// </summary>
		/// <param name="[Codice]">[CodiceBackUp]: </param>
		/// <returns>Istanza corrispondente del tipo <see cref="EntityBackUpStorico" />.</returns>
		public static BackUpStorico GetByCodice(Object par_Codice) {
			BackUpStorico_Query Qsel = new BackUpStorico_Query();
			Qsel.AddWhereUguale("CodiceBackUp", par_Codice);
			
			BackUpStorico_Collection coll = Qsel.GetCollection();
			if (coll.Count>0) {
				return coll[0];
			} else {
				return null;
			}
		}
		#endregion
		/// <summary>
		/// Builds a connection string from this row's fields. An empty or "SQLSERVER" type gives a
		/// SQL-login string, "SQLSERVER_INTSEC" gives an integrated-security one, and any other
		/// value yields an empty string. TipoAutenticazione must not be null, because Equals is
		/// called on it.
		/// </summary>
		public string StringaConnessioneBackUp
		{
			get
			{
				string StringaConnessioneBackUp = "";
				if (TipoAutenticazione.Equals("SQLSERVER") || TipoAutenticazione.Equals(""))
				{
					// Example: Db "Arc", Login "u" and Server "srv" give "Initial
					// Catalog=Arc;Password=...;Persist Security Info=True;User ID=u;Data
					// Source=srv;LANGUAGE=us_english;".
					StringaConnessioneBackUp = "Initial Catalog=" + Db + ";Password=" + Password + ";Persist Security Info=True;User ID=" + Login + ";Data Source=" + Server + ";LANGUAGE=us_english;";
				}
				if (TipoAutenticazione.Equals("SQLSERVER_INTSEC"))
				{
					StringaConnessioneBackUp = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + Db + ";Data Source=" + Server + ";LANGUAGE=us_english;";
				}

				return StringaConnessioneBackUp;
			}
		}
		#region INSERT BACK UP
		/// <summary>
		/// Inserisce il record nella tabella BackupStorico
		/// </summary>
		/// <returns></returns>
		public int InsertInBackUp()
		{
			// Inserts this row on the backup side by passing the insert command to
			// TnetSql.ExecuteReader with TnetSql._strConnBackUp. Returns 1 on success and -1 on
			// any exception, including a Verifica length failure, whose message is discarded.
			try
			{
				TnetSql.ExecuteReader(GetInsertCommand(),TnetSql._strConnBackUp);
				return 1;
			}
			catch (Exception)
			{
				return -1;
			}
		}
		#endregion
		#region METODI DI COPIA
		/// <summary>
		/// Copia massiva dei dati nella tabella del database di back up; usa la connessione di back up aperta se presente, altrimenti ne apre una nuova
		/// </summary>
		/// <param name="sqlConnBackUp">stringa di connessione del database di back up</param>
		/// <param name="table_name_sqlBackUp">nome della tabella di destinazione</param>
		/// <param name="dati">dati da copiare</param>
		public static void copy_data( string sqlConnBackUp, string table_name_sqlBackUp, DataTable dati)
		{

			// Records whether this method opened the connection and must close it; a connection
			// taken from TnetSql is left open for its owner.
			bool bChiudiConnessione = false;
			SqlConnection connDst = null;
			SqlBulkCopy bulkCopy = null;
			// When TnetSql._cnConnBackUp is not null, the bulk copy joins that connection and
			// TnetSql.TrConnBackUp, and the sqlConnBackUp argument is ignored; otherwise a private
			// connection is opened from sqlConnBackUp. A caller passing TnetSql.ConnectionString
			// therefore reaches that database only while no shared backup connection is set.
			if (TnetSql._cnConnBackUp == null)
			{
				connDst = new SqlConnection(sqlConnBackUp);
				
				connDst.Open();
				bChiudiConnessione = true;
				bulkCopy = new SqlBulkCopy(connDst);
			}
			else
			{
				connDst = TnetSql._cnConnBackUp;
				bulkCopy = new SqlBulkCopy(connDst, SqlBulkCopyOptions.Default, TnetSql.TrConnBackUp);
			}

			try
			{
				// A shared connection found closed is opened here, which also makes finally close
				// and dispose it.
				if (connDst.State != ConnectionState.Open)
				{
					connDst.Open();
					bChiudiConnessione = true;
				}

				bulkCopy.DestinationTableName = table_name_sqlBackUp;
				// Columns are mapped by name, so every column of dati must exist in the
				// destination table; destination columns absent from dati receive NULL or their
				// default.
				foreach (var columnName in dati.Columns)
				{
					bulkCopy.ColumnMappings.Add(columnName.ToString(), columnName.ToString());
				}
				// A timeout of 0 lets the bulk copy run without a time limit.
				bulkCopy.BulkCopyTimeout = 0;
				bulkCopy.WriteToServer(dati);
			}
			catch (Exception e)
			{
				// The rethrown exception carries the table name and the original message, but not
				// the original exception object.
				throw new Exception("Errore in scrittura dati " + table_name_sqlBackUp + ": " + e.Message);
			}
			finally
			{
				if (bChiudiConnessione)
				{
					if (connDst.State == ConnectionState.Open)
						connDst.Close();

					connDst.Dispose();
				}
			}
		}

		#endregion
		#region GESTIONE CANCELLAZIONI
		/// <summary>
		/// Cancella tutte le tabelle base
		/// </summary>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool DeleteAllTabelleBase(out string err)
		{
			// Builds the whole deletion as one batch for TnetSql.ExecuteTransactionBackUp: one
			// DROP TABLE per row of the backup Tabelle table, then the rows of CampiTabella and
			// Tabelle. err stays empty in every case; any exception returns false.
			err = "";
			try
			{


				var dt = TnetSql.ExecuteReader(new SqlCommand("select *   FROM [Tabelle] "),TnetSql._strConnBackUp);
				var lstQueryCancellazioneOnlineCommand = new TnetSqlCommandCollection();

				if (dt != null)
				{
					foreach (DataRow itemTabelle in dt.Rows)
					{
						SqlCommand cmdelete = new SqlCommand();
						var Descrizione = itemTabelle["Descrizione"].ToString();
						// Example: Descrizione "Clienti" gives DROP TABLE [T_Clienti]; the
						// brackets let a description with spaces still form one name.
						cmdelete.CommandText = "DROP TABLE [T_" + Descrizione + "]";
						lstQueryCancellazioneOnlineCommand.AddCommand(cmdelete);
						
					}
				}
			

				var cmDeleteCampiTabella = new SqlCommand();
				cmDeleteCampiTabella.CommandText = "Delete from  [CampiTabella] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmDeleteCampiTabella);

				var cmdDeleteTabella = new SqlCommand();
				cmdDeleteTabella.CommandText = "Delete from  [Tabelle] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmdDeleteTabella);

				TnetSql.ExecuteTransactionBackUp(lstQueryCancellazioneOnlineCommand);
				
				return true;
			}
			catch (Exception)
			{
				return false;
			}

		}
		
		/// <summary>
		/// Cancella tutte le categorie
		/// </summary>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool DeleteAllCategorie(out string err)
		{
			// Same pattern as DeleteAllTabelleBase for categories: one DROP TABLE per
			// TestataProspettiva row, then the rows of REGOLANOMEFILE, AS_CampiCategorie,
			// AS_Categorie, StrutturaProspettive and TestataProspettiva, in that order and in one
			// ExecuteTransactionBackUp call.
			err = "";
			try
			{


				var dt = TnetSql.ExecuteReader(new SqlCommand("select *   FROM [TestataProspettiva] "),TnetSql._strConnBackUp);
				var lstQueryCancellazioneOnlineCommand = new TnetSqlCommandCollection();

				if (dt != null)
				{
					foreach (DataRow dr in dt.Rows)
					{
						SqlCommand cmdelete = new SqlCommand();
						var Descrizione = dr["Descrizione"].ToString();
						// Example: Descrizione "Fatture" gives DROP TABLE [P_Fatture].
						cmdelete.CommandText = "DROP TABLE [P_" + Descrizione + "]";
						lstQueryCancellazioneOnlineCommand.AddCommand(cmdelete);

					}
				}

				var cmdRegolaNomeFile = new SqlCommand();
				cmdRegolaNomeFile.CommandText = "Delete from  [REGOLANOMEFILE] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmdRegolaNomeFile);

				var cmDeleteCampiCategorie = new SqlCommand();
				cmDeleteCampiCategorie.CommandText = "Delete from  [AS_CampiCategorie] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmDeleteCampiCategorie);
				
				var cmdDeleteCategorie = new SqlCommand();
				cmdDeleteCategorie.CommandText = "Delete from  [AS_Categorie] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmdDeleteCategorie);

				var cmdStrutturaProspettiva = new SqlCommand();
				cmdStrutturaProspettiva.CommandText = "Delete from  [StrutturaProspettive] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmdStrutturaProspettiva);

				var cmdTestataProspettiva = new SqlCommand();
				cmdTestataProspettiva.CommandText = "Delete from  [TestataProspettiva] ";
				lstQueryCancellazioneOnlineCommand.AddCommand(cmdTestataProspettiva);

				TnetSql.ExecuteTransactionBackUp(lstQueryCancellazioneOnlineCommand);

				return true;
			}
			catch (Exception)
			{
				return false;
			}

		}
		#endregion
		#region VERIFICHE (compare/insert)
		/// <summary>
		/// Compara dbon line e DB di back up
		/// </summary>
		/// <param name="NomeTabella"></param>
		/// <param name="errore"></param>
		public static bool CompareStrutturaTabelle(string NomeTabella,out string errore)
		{
			// Makes the backup table match the default-side one: it must exist on both sides, the
			// backup may not have more columns, columns missing on the backup are added, and
			// shared columns must agree on type and length. It stops at the first problem with
			// errore set; columns added before that stay added.
			errore = "";
			//verifico esistenza table
			SqlCommand cmd = new SqlCommand("SELECT name"
										+"\tFROM dbo.sysobjects" 
										+"\t\t\t\tWHERE id = OBJECT_ID(@nomeOggetto) AND type = 'U'"
										);
			// OBJECT_ID receives the bracketed name, so names with spaces resolve; type 'U'
			// restricts the match to user tables. The same command then runs against the backup
			// connection and the default one.
			SqlParameter paramOggetto = new SqlParameter("@nomeOggetto", "[" + NomeTabella + "]");
			paramOggetto.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(paramOggetto);
			DataTable dt = TnetSql.ExecuteReader(cmd,TnetSql._strConnBackUp);
			if (dt == null || dt.Rows.Count == 0)
			{
				errore = "Tabella: '" + NomeTabella + "' non creata nel database di backup. Controllare script creazione.";
				return false;
			}

			DataTable dbOnLine = TnetSql.ExecuteReader(cmd);
			if (dbOnLine == null || dbOnLine.Rows.Count == 0)
			{
				errore = "Tabella: '" + NomeTabella + "' non presente nel databse di on line.";
				return false;
			}

			string sqlInformation = "SELECT column_name,DATA_TYPE, CHARACTER_MAXIMUM_LENGTH,NUMERIC_PRECISION"
				+"\tFROM INFORMATION_SCHEMA.columns " 
				+" WHERE table_name =@nomeTabella ";
			SqlCommand cmdInformation = new SqlCommand(sqlInformation);
			// INFORMATION_SCHEMA.columns is filtered on the bare name, without brackets; a null
			// name is sent as an empty string and matches nothing.
			SqlParameter paramTabella = new SqlParameter("@nomeTabella", NomeTabella ?? "");
			paramTabella.SqlDbType = SqlDbType.NVarChar;
			cmdInformation.Parameters.Add(paramTabella);
			dt = TnetSql.ExecuteReader(cmdInformation,TnetSql._strConnBackUp);
			if (dt == null || dt.Rows.Count == 0)
			{
				errore = "Tabella: '" + NomeTabella + "' non creata nel database di backup. Controllare script creazione.";
				return false;
			}

			dbOnLine = TnetSql.ExecuteReader(cmdInformation);
			if (dbOnLine == null || dbOnLine.Rows.Count == 0)
			{
				errore = "Tabella: '" + NomeTabella + "' non presente nel database di on line.";
				return false;
			}

			// Example: 12 columns on the backup and 10 on the default side fails here; 10 against
			// 12 passes, and the loop below adds the 2 missing ones to the backup.
			if (dbOnLine.Rows.Count < dt.Rows.Count)
			{
				errore = "Tabella: '" + NomeTabella + "' numero campi non concordi con la create table. Nel databse on line sono stati eliminati dei campi di sistema.";
				return false;
			}

			foreach (DataRow drColOnLine in dbOnLine.Rows)
			{
				// DataTable.Select finds the backup column by name, and DataTable comparisons are
				// case-insensitive by default. Columns that exist only on the backup side are not
				// examined beyond the count check.
				var drColBackUp = dt.Select("column_name='" + drColOnLine["column_name"] + "'");

				if (drColBackUp == null || drColBackUp.Count() == 0)
				{
					try
					{
						string dimensione = "";

						// Character types carry a length, e.g. nvarchar 50 gives "ALTER TABLE T
						// ADD Col nvarchar (50) NULL"; for numeric types the length is DBNull, its
						// text is empty and no size is written. The new column is nullable so
						// existing backup rows stay valid.
						if (drColOnLine["CHARACTER_MAXIMUM_LENGTH"] != null && !string.IsNullOrEmpty(drColOnLine["CHARACTER_MAXIMUM_LENGTH"].ToString()))				
							dimensione = "(" + drColOnLine["CHARACTER_MAXIMUM_LENGTH"].ToString() +")";
				

						string strAlterTable =String.Format(
							"ALTER TABLE {0} ADD {1} {2} {3} NULL",
							NomeTabella,
							drColOnLine["column_name"].ToString(),
							drColOnLine["DATA_TYPE"].ToString().ToLower(),
							dimensione
							);
						//crea la colonna mancate
						TnetSql.ExecuteScalarBackUp (new SqlCommand(strAlterTable));
					}
					catch(Exception e)
					{
						errore = "Tabella: '" + NomeTabella + "' Colonna:'" + drColOnLine["column_name"] + "' non presente nbel database di backup." + Environment.NewLine;
						errore += "Errore mentre si cercava di creare la tabella: " + e.Message;
						return false;
					}
				}
				else
				{
					// Type names are compared case-insensitively; lengths are compared as text,
					// and numeric columns pass because both sides give empty text.
					if (drColBackUp[0]["DATA_TYPE"].ToString().ToLower() != drColOnLine["DATA_TYPE"].ToString().ToLower())
					{
						errore = "Tabella: '" + NomeTabella + "' Colonna:'" + drColOnLine["column_name"] + "' tipi non concordi tra il database on line e il database di backup.";
						return false;
					}
					if (drColOnLine["CHARACTER_MAXIMUM_LENGTH"] != null &&
						drColBackUp[0]["CHARACTER_MAXIMUM_LENGTH"].ToString().ToLower() != drColOnLine["CHARACTER_MAXIMUM_LENGTH"].ToString().ToLower())
					{
						errore = "Tabella: '" + NomeTabella + "' Colonna:'" + drColOnLine["column_name"] + "' lunghezze non concordi tra il database on line e il database di backup.";
						return false;
					}
				}
			}

			return true;


		}
		public static bool InsertIntoTabelle(List<string> tabelleDaEsculdere,out string err)
		{
			// Copies every user table of the backup database from the default side, except
			// excluded names and names starting with p_ or t_, the category and base tables. Names
			// are lowercased before both tests, so exclusions are case-insensitive. The first
			// failing table stops the loop and returns false, with err naming it only when an
			// exception escaped.
			err = "";
			string tblInConrso = "";
			try
			{
				Dictionary<string, string> RelazioniEliminate = new Dictionary<string, string>();
				// Lowering the list lets Contains match the lowercased table names below; a null
				// entry would throw and end up in the catch.
				tabelleDaEsculdere = tabelleDaEsculdere.ConvertAll<string>(d => d.ToLower() as string);

				
				var dt = TnetSql.ExecuteReader(new SqlCommand("SELECT distinct  name  FROM sysobjects WHERE xtype = 'U' order by name"), TnetSql._strConnBackUp);
				if (dt != null)
				{
					foreach (DataRow itemTable in dt.Rows)
					{
						var NomeTabella = itemTable["name"].ToString().ToLower();



						tblInConrso = NomeTabella;

						if (!tabelleDaEsculdere.Contains(NomeTabella))
						{
							//verifico se categoria o tabella base
							var tipoTabella = NomeTabella.Substring(0, 2);

							// A table name shorter than two characters makes Substring throw,
							// which ends the method through the catch.
							if (tipoTabella != "p_" && tipoTabella !="t_")
							{
								string sErr = "";
								Dictionary<string, string> RelazioniEliminatePerTabella = new Dictionary<string, string>();
								if (!InsertInto(NomeTabella, out RelazioniEliminatePerTabella, out sErr))
								{
									err += sErr;
									return false;
								}

								foreach (var item in RelazioniEliminatePerTabella)
								{
									// Keys have the form "Table#Constraint", so the same key from
									// two tables would make Add throw; the merged dictionary stays
									// local to this method.
									RelazioniEliminate.Add(item.Key,item.Value);
								}
							}
		}
					}
				}
				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Tabella in elaborazione: '" + tblInConrso + "' Err:" + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Insert nel database di back up che non presentano FK in ingresso
		/// </summary>
		/// <param name="nomeTabella"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool InsertInto(string nomeTabella,out Dictionary<string, string> RelazioniEliminatePerTabella,out string err)
		{
			// Replaces the backup copy of one table: checks structure, drops every backup foreign
			// key that references the table, empties it, then bulk-copies all rows from the
			// default side. Dropping the keys lets the DELETE succeed while referencing rows
			// exist; the dropped constraints come back in RelazioniEliminatePerTabella and are not
			// recreated here.
			err = "";
			RelazioniEliminatePerTabella = new Dictionary<string, string>(); ;
			// verifico che le strutture concordino
			//Nel caso di non concordanza la tabella verra saltata
			try
			{
			// CompareStrutturaTabelle may already have added columns to the backup when it returns
			// false; its message is passed back through err.
			if (! CompareStrutturaTabelle(nomeTabella, out err))
			{
				return false;
			}
			// Lists, on the backup side, each referencing table and constraint name; distinct
			// collapses multi-column keys into one row per constraint.
			var dtFK = TnetSql.ExecuteReader(new SqlCommand(" SELECT    distinct  [NomeTable] = OBJECT_NAME(pt.parent_object_id),   FKTable = OBJECT_NAME(pt.constraint_object_id)" +
				" FROM sys.foreign_key_columns AS pt INNER JOIN sys.columns AS pc" +
				" ON pt.parent_object_id = pc.[object_id] AND pt.parent_column_id = pc.column_id" +
				" INNER JOIN sys.columns AS rc ON pt.referenced_column_id = rc.column_id" +
				" AND pt.referenced_object_id = rc.[object_id]" +
				" WHERE pt.referenced_object_id = OBJECT_ID('[" + nomeTabella +"]')"
				)
				, TnetSql._strConnBackUp);

			if (dtFK != null)
			{
				foreach (DataRow dr in dtFK.Rows)
				{
					//elimino relazione nel database di destinazione
					
					TnetSql.ExecuteScalarBackUp(new SqlCommand(" ALTER TABLE " + dr["NomeTable"]  + " DROP CONSTRAINT " + dr["FKTable"]));
					// Example: table Righe with constraint FK_Righe_Testa gives key
					// "Righe#FK_Righe_Testa" and value "FK_Righe_Testa".
					RelazioniEliminatePerTabella.Add (dr["NomeTable"] + "#" + dr["FKTable"],dr["FKTable"].ToString());
				}
			}

			// Emptying the backup table before the copy means a rerun replaces rows instead of
			// duplicating them.
			TnetSql.ExecuteScalarBackUp(new SqlCommand("delete    FROM  " + nomeTabella));
			
			// This read passes no connection string, so it reads the default database.
			var dt= TnetSql.ExecuteReader( "select *   FROM  " + nomeTabella );
			copy_data(TnetSql._strConnBackUp, nomeTabella, dt);
			
			return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert della tabella: '"+ nomeTabella + "'. Err:" + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Crea Tutte le tabelle base se non esistenti
		/// </summary>
		/// <param name="bCopiaDati"></param>
		/// <param name="codDitta"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool CreaTabelleBase(bool bCopiaDati, string codDitta, out string err)
		{
			// For each Tabelle record, creates its base table through CreaNuovaTabellaBaseBackUp
			// and, when bCopiaDati is set, bulk-copies its rows into [T_<Descrizione>] on the
			// backup side. The first failure returns false; tables created before it stay.
			err = "";
			try
			{


				Tabelle_Collection collTabelle = Tabelle.GetAllCollection();
				if (collTabelle != null)
				{
					foreach (var item in collTabelle)
					{
						// The field list is loaded by the record's Codice and passed to the script
						// builder together with the record.
						CampiTabella_Collection collCampiDB = CampiTabella.GetByCodice(item.Codice);
						if (!CreaNuovaTabellaBaseBackUp(item, collCampiDB, out err))
						{
							return false;
						}


						//Copia dati
						if (bCopiaDati)
						{
							var nomeTabelleTarget = "[T_" + item.Descrizione + "]";
							var queryString = "select *   FROM  " + nomeTabelleTarget ;
							// Tables whose Generale flag is "S", in any case and with spaces
							// trimmed, are copied whole; any other value appends the CodiceDitta
							// filter. Example: Generale "N" copies only the rows of codDitta.
							if (item.Generale.Trim().ToLower() != "S".ToLower())
							{
								queryString += "Where CodiceDitta=@codDitta";
							}


							// GetCommandDitta attaches @codDitta even when the filter was not
							// appended; an unused parameter does not affect the query.
							var dt = TnetSql.ExecuteReader(GetCommandDitta(queryString, codDitta));
							copy_data(TnetSql._strConnBackUp, nomeTabelleTarget, dt);
						}
					}
				}
				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Crea la singola tabella base
		/// </summary>
		/// <param name="recordTestataTabella"></param>
		/// <param name="collCampiDB">elenco campi database</param>
		/// <param name="errore"></param>
		/// <returns></returns>
		private static bool CreaNuovaTabellaBaseBackUp(Tabelle recordTestataTabella, CampiTabella_Collection collCampiDB, out string errore)
		{
			// Copies the collection into a list for EntityDinamica.CreaScriptNuovaTabellaBase,
			// then runs the single generated command through TnetSql.ExecuteTransaction; any
			// exception becomes false with its message in errore.
			errore = string.Empty;
			bool ok = true;
			try
			{
				List<CampiTabella> lstCampiTabella = new List<CampiTabella>();
				var lstQueryInsertOnlineCommand = new System.Data.SqlClient.SqlCommand();

				foreach (CampiTabella item in collCampiDB)
				{
					lstCampiTabella.Add(item);
				}
				TnetSqlCommandCollection lstQueryInsertOnlineCommand2 = new TnetSqlCommandCollection();

				lstQueryInsertOnlineCommand =
					EntityDinamica.CreaScriptNuovaTabellaBase(recordTestataTabella, lstCampiTabella);
				lstQueryInsertOnlineCommand2.AddCommand(lstQueryInsertOnlineCommand);
				//Esecuzione query
				TnetSql.ExecuteTransaction(lstQueryInsertOnlineCommand2, false, true);
				
				ok = true;
				return ok;

			}
			catch (Exception err)
			{
				ok = false;
				errore = err.Message;
				return ok;
			}

		}

		private static bool CreaNuovaCategoriaBackUp(string NomeTabella,StrutturaProspettive_Collection collStrutturaProspettiva, out string errore)
		{
			// Same steps as CreaNuovaTabellaBaseBackUp, using
			// EntityDinamica.CreaScriptNuovaCategoria with the table name and the
			// StrutturaProspettive rows.
			errore = string.Empty;
			bool ok = true;
			try
			{
				List<StrutturaProspettive> lstStruturaProspettiva = new List<StrutturaProspettive>();
				var lstQueryInsertOnlineCommand = new System.Data.SqlClient.SqlCommand();

				foreach (StrutturaProspettive item in collStrutturaProspettiva)
				{
					lstStruturaProspettiva.Add(item);
				}
				TnetSqlCommandCollection lstQueryInsertOnlineCommand2 = new TnetSqlCommandCollection();

				lstQueryInsertOnlineCommand =
					EntityDinamica.CreaScriptNuovaCategoria(NomeTabella, lstStruturaProspettiva,false);
				lstQueryInsertOnlineCommand2.AddCommand(lstQueryInsertOnlineCommand);
				//Esecuzione query
				TnetSql.ExecuteTransaction(lstQueryInsertOnlineCommand2, false, true);

				ok = true;
				return ok;

			}
			catch (Exception err)
			{
				ok = false;
				errore = err.Message;
				return ok;
			}

		}
		/// <summary>
		/// Crea come copia tutte le categorie se non esistenti
		/// </summary>

		/// <param name="err"></param>
		/// <returns></returns>
		public static bool CreaCategorie(out string err)
		{
			// Creates one category table per TestataProspettiva record from its
			// StrutturaProspettive rows; the first failure returns false with the message from
			// CreaNuovaCategoriaBackUp in err.
			err = "";
			try
			{

				TestataProspettiva_Collection collTes_Tab = TestataProspettiva.GetAllCollection();
				if (collTes_Tab != null)
				{
					foreach (var item in collTes_Tab)
					{
						StrutturaProspettive_Collection collStrutturaProspettiva = StrutturaProspettive.GetByCodice(item.Codice);

						CampiTabella_Collection collCampiDB = CampiTabella.GetByCodice(item.Codice);

						if (!CreaNuovaCategoriaBackUp(item.Descrizione, collStrutturaProspettiva, out err))
						{
							return false;
						}
					}
				}
				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Verifica che esistano la tabelle fisse
		/// </summary>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool BackUpVerificaTabelleFisse(out string err)
		{
			// Checks the nine fixed tables in order through CompareStrutturaTabelle, which also
			// adds missing columns to the backup; the first failure returns false with that
			// method's message in err.
			err = "";
			try
			{
				//Tabella salvataggio documenti
				if (!CompareStrutturaTabelle("BUS_SalvataggioDoc", out err))
				{
					return false;
				}

				//Verifica tabella
				if (!CompareStrutturaTabelle("FE_Consolle", out err))
				{
					return false;
				}

				//Notifiche
				if (!CompareStrutturaTabelle("FE_Consolle_Notifiche", out err))
				{
					return false;
				}
				

				//Altre tabelle fisse
				//MultiFileAssociazione
				if (!CompareStrutturaTabelle("MultiFile_Associazione", out err))
				{
					return false;
				}

				//tabella fascicoli corpo
				if (!CompareStrutturaTabelle("Fascicoli_Corpo", out err))
				{
					return false;
				}
				
				//tabella fascicoli testata
				if (!CompareStrutturaTabelle("Fascicoli_Testa", out err))
				{
					return false;
				}
				
				//tabella lotti corpo
				if (!CompareStrutturaTabelle("AS_Lotti_Corpo", out err))
				{
					return false;
				}
				
				//tabella lotti testata
				if (!CompareStrutturaTabelle("AS_Lotti_Testata", out err))
				{
					return false;
				}
				
				//tabella BackupFascicoli automatici
				if (!CompareStrutturaTabelle("BUS_FascicoliAutomatici", out err))
				{
					return false;
				}
				
				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di controllo delle tabelle create. Err:" + e.Message;
				return false;
			}
		}
		/// <summary>
		/// Storicizza i fascicoli nel database di on line
		/// </summary>
		/// <param name="codDitta"></param>
		/// <param name="par_DataInizio"></param>
		/// <param name="par_DataFine"></param>
		/// <param name="FascicoliStoricizzaManuali"></param>
		/// <param name="FascicoliStoricizzaAutomatici"></param>
		/// <param name="FascicoliFiltroDataApertura"></param>
		/// <param name="FascicoloCancellaNonVuoto"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool BackFascicoli(string codDitta, DateTime par_DataInizio, DateTime par_DataFine, bool FascicoliStoricizzaManuali, bool FascicoliStoricizzaAutomatici, bool FascicoliFiltroDataApertura, bool FascicoloCancellaNonVuoto, out string err)
		{

			// Copies the Fascicoli_Testa rows of codDitta in the date range to the backup, then
			// each header's Fascicoli_Corpo rows, and optionally deletes both from the default
			// side. Headers go in one bulk copy before the per-header loop, so a failure inside
			// the loop leaves headers copied without all their rows.
			err = "";

			try
			{


				SqlCommand sqlSelect = new SqlCommand();
				var queryGetElencoDocumenti = "Select *    FROM Fascicoli_Testa  WHERE    CodiceDitta=@codDitta";



				// The range is inclusive at both ends and applies to DATAAPERTURA when
				// FascicoliFiltroDataApertura is set, otherwise to DATACHIUSURA.
				if (FascicoliFiltroDataApertura)
				{
					queryGetElencoDocumenti += " AND  DATAAPERTURA >=@dtInizio AND DATAAPERTURA<=@dtFine";
				}
				else
				{
					queryGetElencoDocumenti += " AND  DATACHIUSURA >=@dtInizio AND DATACHIUSURA<=@dtFine";
				}


				// Both flags set, or both clear, adds no Automatico filter; only manual adds
				// Automatico='N'; only automatic adds Automatico='S'. Example: manual true and
				// automatic false gives !(true && false) = true, then the 'N' filter.
				if (!(FascicoliStoricizzaManuali && FascicoliStoricizzaAutomatici))
				{
					if (FascicoliStoricizzaManuali)
					{
						queryGetElencoDocumenti += " AND  Automatico ='N'";
					}
					if (FascicoliStoricizzaAutomatici)
					{
						queryGetElencoDocumenti += " AND  Automatico='S'";
					}
				}




				SqlParameter param;

				param = new SqlParameter("@codDitta", codDitta ?? "");
				param.SqlDbType = SqlDbType.NVarChar;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtInizio", par_DataInizio);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtFine", par_DataFine);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				sqlSelect.CommandText = queryGetElencoDocumenti;
				var dtFascicoliTesta = TnetSql.ExecuteReader(sqlSelect);

				copy_data(TnetSql._strConnBackUp, "Fascicoli_Testa", dtFascicoliTesta);

				foreach (DataRow dr in dtFascicoliTesta.Rows)
				{
					// Each header's codice is concatenated into the query as is, so it must be
					// numeric for the comparison to parse.
					var querySelectFascCorpo = "select *	 from Fascicoli_Corpo where [CodFascicolo]=" + dr["codice"];

					var dtFascicoliCorpo = TnetSql.ExecuteReader(new SqlCommand()
					{
						CommandText = querySelectFascCorpo
					});

					copy_data(TnetSql._strConnBackUp, "Fascicoli_Corpo", dtFascicoliCorpo);



					//Cancella il fascicolo se  FascicoloCancellaNonVuoto= true (Settato da scheda));
					if (FascicoloCancellaNonVuoto)
					{
						//Elimino i sottofascicoli
						var QueryDeleteTesta = "delete	 from Fascicoli_Corpo where [CodFascicolo]=" + dr["codice"];

						// The body rows are deleted before the header, and only after both have
						// been copied to the backup.
						TnetSql.ExecuteScalar(QueryDeleteTesta);

						//Elimino il fascicolo
						var QueryDeleteFascicolo = "delete	 from Fascicoli_Testa where [Codice]=" + dr["codice"];

						TnetSql.ExecuteScalar(QueryDeleteFascicolo);
					}
				}




				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}

		}
		public static bool BackUpLotti(string codDitta,string CartellaBackupIndicizzati, DateTime par_DataInizio, DateTime par_DataFine, bool bCancellaLotto, bool bCancellaDocumenti, string CodiceBackUp, ref List<Documento> listaNotifiche, ref List<Documento> listaDocumentiToDelete, out string err, ref string LogBackUpLotti)
		{
			// Archives closed lots of codDitta whose DataChiusura falls in the inclusive range,
			// that are not yet Storicizzato 'S', whose Stato is not 'A', and that are finished or
			// carry a processing marker. All selected headers are bulk-copied first; each lot is
			// then handled in its own backup transaction, and a lot that fails is rolled back and
			// cleaned from the backup while the loop continues. False is returned only for
			// impersonation or folder-copy failures and for unexpected exceptions.
			err = "";

			try
			{
				// Lot folders are copied under a LOTTI subfolder; e.g. CartellaBackupIndicizzati
				// D:\Bk and CodDescrittivo L01 give D:\Bk\LOTTI\Lotto_L01.
				string PathDestinazioneFirmati = CartellaBackupIndicizzati + "\\LOTTI";
				SqlCommand sqlSelect = new SqlCommand();
				var queryGetElencoDocumenti = " Select   * from AS_Lotti_Testata 				" + 
				"   where   ([Storicizzato]is null or storicizzato<>'S') and  Stato<>'A' and (Stato='F' or StatoDocEasy is not null or ID_LavorazioneFenberia is not null)   and    CodiceDitta=@codDitta AND DataChiusura>=@dtInizio AND DataChiusura<=@dtFine";
				
			

				SqlParameter param;

				param = new SqlParameter("@codDitta", codDitta ?? "");
				param.SqlDbType = SqlDbType.NVarChar;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtInizio", par_DataInizio);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtFine", par_DataFine);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				sqlSelect.CommandText = queryGetElencoDocumenti;
				var dtLottiTesta = TnetSql.ExecuteReader(sqlSelect);
				copy_data(TnetSql._strConnBackUp, "AS_Lotti_Testata", dtLottiTesta);
				// The log text is accumulated through the ref parameter, so the caller receives it
				// even when the method later fails.
				LogBackUpLotti = LogBackUpLotti + "Storicizzati numero lotti:" + dtLottiTesta.Rows.Count.ToString() + " in AS_Lotti_Testata.  " + Environment.NewLine;
				//lettura path pfirmati
				string PathBaseFirmati = RALVENIA_Parametri.GetPathBaseLottiFirmati();
				bool sicurezzaAbilitata = Parametri.GetSicurezzaAbilitata();

				foreach (DataRow dr in dtLottiTesta.Rows)
				{
					// Starts the per-lot transaction through TnetSql before any of this lot's rows
					// are copied; each exit below either commits or rolls it back.
					TnetSql.BeginTransaction(TnetSql._strConnBackUp);
					
					LogBackUpLotti = LogBackUpLotti + "Elaborazione lotto: " + dr["codice"].ToString() + ".  " + Environment.NewLine;
					var querySelectLottiCorpo = " select * from AS_Lotti_Corpo where codLotto=" + dr["codice"];

					var dtLottiCorpo = TnetSql.ExecuteReader(new SqlCommand()
					{
						CommandText = querySelectLottiCorpo
					});

					copy_data(TnetSql._strConnBackUp, "AS_Lotti_Corpo", dtLottiCorpo);
					LogBackUpLotti = LogBackUpLotti + "Storicizzati numero campi lotto:" + dtLottiCorpo.Rows.Count.ToString() + " in AS_Lotti_Corpo.  " + Environment.NewLine;
					// Distinct CodCategoria values of this lot's body rows; both archiving passes
					// and the final deletion iterate over them.
					DataTable lstCategorie = dtLottiCorpo.DefaultView.ToTable(true, "CodCategoria");


					
					//impersonifico per lotti con sicurezza
					string LottiPath=  PathBaseFirmati + "\\Lotto_" + dr["CodDescrittivo"];
					WindowsImpersonationContext ctUTente = null;
					// With security enabled the folder work runs as the configured Windows user; a
					// failed login undoes any partial context, rolls back the lot transaction and
					// returns false.
					if (sicurezzaAbilitata)
					{
						if (!utilityImpesonate.ImpersonateValidUser(Parametri.GetSicurezzaUtente(), Parametri.GetSicurezzaDominio(), Parametri.GetSicurezzaPassword(), ref ctUTente))
						{
							err+="Errore in fase di login utente impersoninificato.";
							if (ctUTente != null)
							{
								ctUTente.Undo();
							}
							TnetSql.RollbackTransactionBackUp(TnetSql.TrConnBackUp);
							return false;
						}

					}


					//Sposta tutta la cartella dei docuemnti firmati
					if (Directory.Exists(LottiPath))
					{
						// The folder is copied recursively and the source is deleted only after
						// the copy succeeds. DirectoryCopy does not overwrite, so a file already
						// at the target raises an error that rolls back the lot and ends the whole
						// method with false.
						try
						{
					string PathtmpDocFirmati =    PathDestinazioneFirmati + "\\Lotto_" + dr["CodDescrittivo"];
							DirectoryCopy(LottiPath, PathtmpDocFirmati, true);
							LogBackUpLotti = LogBackUpLotti + "Storicizzati  lotto. Copiato Path: '" + LottiPath + "' in  Path: '" + PathtmpDocFirmati + "'" + Environment.NewLine;
							Directory.Delete(LottiPath, true);
							LogBackUpLotti = LogBackUpLotti + "Storicizzati  lotto. Cancellato Path: '" + LottiPath + "'." + Environment.NewLine;
						}
						catch (Exception)
						{
							err += "Errore in fase di copia cartella di lotto. Back Lotti sopeso. ";
							if (ctUTente != null)
							{
								ctUTente.Undo();
							}
							TnetSql.RollbackTransactionBackUp(TnetSql.TrConnBackUp);
							return false;
						}
					}
					else
					{
						// A missing lot folder is only logged; the lot still goes through the
						// record passes.
						LogBackUpLotti = LogBackUpLotti + "Storicizzati  lotto.  Path: '" + LottiPath + "' non trovato." + Environment.NewLine;
					}

					// Impersonation ends before the database passes, so they run under the process
					// identity.
					if (ctUTente != null)
					{
						ctUTente.Undo();
					}


					// bDocumentiInLottoArchiviati turns false when a category fails, and
					// listaDocumentiElaboratiPerLotto collects documents whose records were
					// copied; it drives file deletion on success and the undo of archive marks on
					// failure.
					bool bDocumentiInLottoArchiviati = true;
					bool documentoNonEliminato = true;
					var listaDocumentiElaboratiPerLotto = new List<Documento>();

					var lstNotifiche = new List<Documento>();
					// Pass one copies files only (bSpostaFile true, bSpostaRecord false), and
					// StoricizzaRecord adds documents to the lists only when records move, so this
					// pass leaves them empty. Only when every file was found does pass two run,
					// with fresh notification and forwarding lists.
					var lstDocumentiPerInoltroEsterno = new List<Documento>();

					//Storicizza le categorie di file
					if (StoricizzaCategoriaInLotto(codDitta, CartellaBackupIndicizzati, bCancellaLotto,
						CodiceBackUp, true, false,
						ref lstDocumentiPerInoltroEsterno, ref lstNotifiche, ref listaDocumentiElaboratiPerLotto,ref err, ref LogBackUpLotti,
						sqlSelect, dr, dtLottiCorpo, lstCategorie, ref bDocumentiInLottoArchiviati))
					{
						//Storicizza le categorie
						lstNotifiche = new List<Documento>();
						lstDocumentiPerInoltroEsterno = new List<Documento>();

						// Pass two copies records and their related rows; its result decides
						// whether the lot commits or rolls back.
						documentoNonEliminato = StoricizzaCategoriaInLotto(codDitta, CartellaBackupIndicizzati, bCancellaLotto,
							CodiceBackUp, false, true,
							ref lstDocumentiPerInoltroEsterno, ref lstNotifiche, ref listaDocumentiElaboratiPerLotto, ref err, ref LogBackUpLotti,
							sqlSelect, dr, dtLottiCorpo, lstCategorie, ref bDocumentiInLottoArchiviati);
					}
					else
					{
						documentoNonEliminato = false;
					}


					if (documentoNonEliminato)
					{
						// On success the transaction commits first, then the default side changes:
						// body rows are deleted per category when bCancellaLotto is set, the
						// header is marked Storicizzato 'S' and optionally deleted, and the
						// archived files are removed from disk last.
						TnetSql.CommitTransactionBackUp();
						listaDocumentiToDelete.AddRange(lstDocumentiPerInoltroEsterno);
						//Analisi e cancellazione dei documenti per l'inoltro esterno
						listaNotifiche.AddRange(lstNotifiche);
						
						//elimino dal database tutti i record di lotti corpo della tabella
						foreach (DataRow item in lstCategorie.Rows)
						{
							int codcategoria = 0;
							// Category codes that are not integers are skipped, as in
							// StoricizzaCategoriaInLotto.
							if (int.TryParse(item["CodCategoria"].ToString(), out codcategoria))
							{
								if (bCancellaLotto)
								{
									TnetSql.ExecuteNonQuery(
									"delete  FROM   AS_Lotti_Corpo  Where codLotto=" + dr["codice"] + " And CodCategoria=" + codcategoria);
									LogBackUpLotti = LogBackUpLotti + "Storicizzati  lotto. Cancellati record in AS_Lotti_Corpo ." + Environment.NewLine;
								}
							}
						}

						//elimino il lotto se l'utente ha scelto di farlo
						if (bDocumentiInLottoArchiviati)
						{
							string qUpdateAS_Lotti_Testata = " update  AS_Lotti_Testata set Storicizzato='S' where codice=" + dr["codice"] ;
							
							TnetSql.ExecuteNonQuery(new SqlCommand() { CommandText = qUpdateAS_Lotti_Testata });
							
							if (bCancellaLotto)
							{
								TnetSql.ExecuteNonQuery("delete  FROM   AS_Lotti_Testata  Where codice=" + dr["codice"]);
								LogBackUpLotti = LogBackUpLotti + "Storicizzati  lotto. Cancellato lotto  in AS_Lotti_Testata ." + Environment.NewLine;
							}
						}

						//Cancella i documenti Fisici storicizzati e/o spostati
						CancellaFileFisici(listaDocumentiElaboratiPerLotto);
					}
					else
					{
						//rollback della transazione
						TnetSql.RollbackTransactionBackUp(TnetSql.TrConnBackUp);

						// After the rollback, the lot's rows are also deleted from the backup
						// directly, which covers the header copied before the loop; then each
						// affected category has its documents reset to Storicizzato 'N' on the
						// default side and removed from the backup category table.
						TnetSql.ExecuteScalarBacKUp(" delete AS_Lotti_Corpo where codLotto=" + dr["codice"], TnetSql._strConnBackUp);
						TnetSql.ExecuteScalarBacKUp("delete AS_Lotti_Testata where codice=" + dr["codice"], TnetSql._strConnBackUp);


						//sbianco i campi storici presenti in categorie

						var listDistInt = listaDocumentiElaboratiPerLotto.Select(x => x.idCategoria.ToString()).Distinct();

						foreach (string item in listDistInt)
						{
							int idCat = Convert.ToInt32(item);

							// Example: processed documents (cat 5, id 10), (cat 5, id 11) and (cat
							// 7, id 3) give one pass with IN (10,11) for category 5 and one with
							// IN (3) for category 7.
							List<string> documenti = listaDocumentiElaboratiPerLotto.Where(x => x.idCategoria == idCat).Select(y => y.idDocumento.ToString()).ToList();
							string strdocumenti = string.Join(",", documenti.ToArray());
							TestataProspettiva tbl = TestataProspettiva.GetByPk(idCat);
							string Categoria = "[P_" + tbl.Descrizione + "]";

							//remove atchive
							TnetSql.ExecuteScalar("update  " + Categoria +
								"SET [Storicizzato]= 'N', [Codice backup]='" + CodiceBackUp + "'" +
								 "  WHERE idcampo in  (" + strdocumenti + ")");

							TnetSql.ExecuteScalarBacKUp("delete   from " + Categoria +
								"  WHERE idcampo in  (" + strdocumenti + ")"
								, TnetSql._strConnBackUp);

						}
					}
				}


				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				// The outer catch rolls back only when TnetSql.TrConnBackUp is not null.
				if (TnetSql.TrConnBackUp != null)
				{
					TnetSql.RollbackTransactionBackUp(TnetSql.TrConnBackUp);
				}
				return false;
			}


		}

		private static void CancellaFileFisici(List<Documento> listaDocumentiElaborati)
		{
			// Deletes each document's file under the indexed-files base, and for documents whose
			// nomeFileFirmato is "S" also the .p7m and .tsd files under the signed-files base,
			// whose relative path swaps "Cartella Indicizzati" for "Cartella Firmati". Missing
			// files are skipped; nomeFileFirmato must not be null because it is trimmed.
			string PathBase = Parametri.GetPathBaseFileIndicizzati();
			string PathBaseFirmati = RALVENIA_Parametri.GetPathBaseFileFirmati();

			foreach (Documento item in listaDocumentiElaborati)
			{
				string tmpFile = PathBase + "\\" + item.nomeFile;

				if (File.Exists(tmpFile))
				{
					File.Delete(tmpFile);
				}



				if (item.nomeFileFirmato.Trim() == "S")
				{
					//Cancellazione del file firmato
					var PathFile = item.nomeFile.Replace("Cartella Indicizzati", "Cartella Firmati");

					// Example: nomeFile "Cartella Indicizzati\X\a.pdf" targets "Cartella
					// Firmati\X\a.pdf.p7m" and "Cartella Firmati\X\a.pdf.tsd" under the signed
					// base.
					if (File.Exists(PathBaseFirmati + "\\" + PathFile + ".p7m"))
					{
						File.Delete(PathBaseFirmati + "\\" + PathFile + ".p7m");

					}
					if (File.Exists(PathBaseFirmati + "\\" + PathFile + ".tsd"))
					{
						File.Delete(PathBaseFirmati + "\\" + PathFile + ".tsd");
					}
				}
			}
		}
		/// <summary>
		/// Storicizza dalla tabella Lotti-Corpo in base alla proprietà di filtro 'bStoricizzaFileNelLotto'
		/// </summary>
		/// <param name="codDitta"></param>
		/// <param name="CartellaBackupIndicizzati"></param>
		/// <param name="bCancellaLotto"></param>
		/// <param name="CodiceBackUp"></param>
		/// <param name="bSpostaFile"></param>
		/// <param name="bSpostaRecord"></param>
		/// <param name="listaNotifiche"></param>
		/// <param name="listaDocumentiToDelete"></param>
		/// <param name="err"></param>
		/// <param name="LogBackUpLotti"></param>
		/// <param name="cmdsqlSelect">La query viene eseguita passandogli i parametri di dtInizio eDtFine</param>
		/// <param name="drLotto">datarow della tabella lotto</param>
		/// <param name="dtElencoLottiCampi">tabella lotto corpo</param>
		/// <param name="dtCatgeorie">data table delle categorie che ci sono nel lotto aventi lo stesso Attributo('StoricoFileInLotto')</param>
		/// <param name="bDocumentiInLottoArchiviati">Parametro di out, ritorna true se tutti i documenti sono stati storicizzati, caso contrario ritornerà false</param>
		/// <returns></returns>
		private static bool StoricizzaCategoriaInLotto(string codDitta, string CartellaBackupIndicizzati, bool bCancellaLotto,
			string CodiceBackUp, bool bSpostaFile, bool bSpostaRecord,
			ref List<Documento> listaDocumentiToDelete,ref List<Documento> listaNotifiche, ref List<Documento> listaDocumentiElaborati, ref string err, ref string LogBackUpLotti,
			 SqlCommand cmdsqlSelect, DataRow drLotto, DataTable dtElencoLottiCampi, DataTable dtCatgeorie, ref bool bDocumentiInLottoArchiviati)
		{
			// For each category code, collects the CodCampo values of the lot rows in that
			// category, reads IdCampo and [Padre Revisione] for them from [P_<Descrizione>], and
			// hands them to StoricizzaRecord with stop-on-error set. A failing category sets
			// bDocumentiInLottoArchiviati false, but the loop continues, so every category is
			// attempted before false is returned.
			var ritorno = true;
			foreach (DataRow itemIdCategoria in dtCatgeorie.Rows)
			{
				int codcategoria = 0;
				if (int.TryParse(itemIdCategoria["CodCategoria"].ToString(), out codcategoria))
				{
					//carico il recordset della categoria
					TestataProspettiva tbl = TestataProspettiva.GetByPk(codcategoria);
					string Categoria = "[P_" + tbl.Descrizione + "]";
					// Example: lot rows (cat 5, campo 10), (cat 5, campo 11) and (cat 7, campo 3)
					// give ["10","11"] for category 5. CopyToDataTable does not meet an empty set
					// here because each code comes from these same rows; Field<int> requires both
					// columns to be int.
					var lstDocumenti = (dtElencoLottiCampi.AsEnumerable().Where(r => r.Field<int>("CodCategoria").ToString() == codcategoria.ToString()).CopyToDataTable().Rows.OfType<DataRow>().Select(dr => dr.Field<int>("CodCampo").ToString()).ToList());

					string queryGetCampi = "select IdCampo,[Padre Revisione] as rev    FROM  " + Categoria + "  WHERE idcampo in  (" + string.Join(", ", lstDocumenti.ToArray()) + ")";

					// The lot-selection command is reused: only its text changes, and its
					// @codDitta, @dtInizio and @dtFine parameters stay attached without being
					// referenced.
					cmdsqlSelect.CommandText = queryGetCampi;
					var dtP_Categoria = TnetSql.ExecuteReader(cmdsqlSelect);

					if (bSpostaFile)
					{
						LogBackUpLotti = LogBackUpLotti + "Storicizzazione   lotto.  Storicizzazione file  della  categoria: '" + codcategoria.ToString() + "'." + Environment.NewLine;
					}
					else
					{
						LogBackUpLotti = LogBackUpLotti + "Storicizzazione   lotto.  Storicizzazione record della categoria: '" + codcategoria.ToString() + "'." + Environment.NewLine;
					}

					bool bcancellaRecordCategoria = bCancellaLotto && bCancellaLotto;



					if (!StoricizzaRecord(codcategoria, codDitta, ref listaNotifiche, Categoria, dtP_Categoria, CartellaBackupIndicizzati, bcancellaRecordCategoria, CodiceBackUp, bSpostaFile, bSpostaRecord, true, ref listaDocumentiToDelete, ref listaDocumentiElaborati, ref err, ref LogBackUpLotti))
					{
						bDocumentiInLottoArchiviati = false;
						ritorno = false;
					}

				}
			}
			return ritorno;
		}
		
		/// <summary>
		/// Storicizza dalla tabella collAS_Categorie
		/// </summary>
		/// <param name="codDitta"></param>
		/// <param name="par_DataInizio"></param>
		/// <param name="par_DataFine"></param>
		/// <param name="bDataCreazione"></param>
		/// <param name="listaNotifiche"></param>
		/// <param name="PathDestinazione"></param>
		/// <param name="bcancellaDocumenti"></param>
		/// <param name="CodiceBackUp"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool BackUpCategorie(int codcategoria, string codDitta, DateTime par_DataInizio, DateTime par_DataFine, bool bDataCreazione, ref List<Documento> listaNotifiche, string PathDestinazione, bool bcancellaDocumenti, string CodiceBackUp, ref List<Documento> listaDocumentiToDelete, out string err, ref string LogBackUpCategorie)
		{
			// Archives one category outside lots: selects the latest revisions of codDitta that
			// are Storicizzabile 'S', not yet Storicizzato, have an empty UtenteFileEstratto,
			// belong to no lot and are dated within the inclusive range. StoricizzaRecord then
			// copies files and records, and on success the archived files are deleted from disk.
			err = "";
			try
			{


				SqlCommand sqlSelect = new SqlCommand();

				TestataProspettiva tbl = TestataProspettiva.GetByPk(codcategoria);

				string Categoria = "[P_" + tbl.Descrizione + "]";
				LogBackUpCategorie = LogBackUpCategorie + "Storicciazione categoria : '" + tbl.Descrizione + "'." + Environment.NewLine;
				//Questa query restituisce tutti i record che risiedono nelle check con attributo archivia
				//e non associati ad alcun lotto
				var queryGetElencoDocumenti0 = "select IdCampo,[Padre Revisione] as rev       from AS_Lotti_Testata INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto " +
				" RIGHT OUTER JOIN " + Categoria + " ON AS_Lotti_Corpo.CodCampo =" + Categoria + ".IdCampo";
				
				// The RIGHT OUTER JOIN keeps every category row; rows with no lot get NULL lot
				// columns, which the later "AS_Lotti_Testata.Codice is null" test selects.
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " WHERE " + Categoria + ".[Storicizzabile]='S'";

				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[Storicizzato]='N'";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[CodiceDitta]=@codDitta";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[Ultima Revisione]='S'";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[UtenteFileEstratto]='' ";
				queryGetElencoDocumenti0 += " AND AS_Lotti_Testata.Codice is null ";


				// bDataCreazione picks DataCreazione, otherwise DataUltimaModifica, as the column
				// the range applies to.
				string tmpData = Categoria + ".[DataCreazione]";
				if (!bDataCreazione)
				{
					tmpData = Categoria + ".[DataUltimaModifica]";
				}
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND " + tmpData + ">=@dtInizio";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND " + tmpData + "<=@dtFine";

				SqlParameter param;

				param = new SqlParameter("@codDitta", codDitta ?? "");
				param.SqlDbType = SqlDbType.NVarChar;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtInizio", par_DataInizio);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				param = new SqlParameter("@dtFine", par_DataFine);
				param.SqlDbType = SqlDbType.DateTime;
				sqlSelect.Parameters.Add(param);

				sqlSelect.CommandText = queryGetElencoDocumenti0;
				var dtP_Categoria = TnetSql.ExecuteReader(sqlSelect);

				LogBackUpCategorie += "Storicciazione categoria : '" + tbl.Descrizione + " Numero record da storicizzare: " + dtP_Categoria.Rows.Count.ToString() + "." + Environment.NewLine;

				// bStopElaborazioneSeErrore is false here, so a document with missing files skips
				// its record copy while later documents are still processed, and the method still
				// returns true.
				var listaDocElaborati = new List<Documento>();
				//sposta file e/o record
				if (StoricizzaRecord(codcategoria, codDitta, ref listaNotifiche, Categoria, dtP_Categoria, PathDestinazione,
					bcancellaDocumenti, CodiceBackUp, true, true, false, ref listaDocumentiToDelete, ref listaDocElaborati, ref err,
					ref LogBackUpCategorie))
				{
					CancellaFileFisici(listaDocElaborati);
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}

		}
		/// <summary>
		/// Storicizza i record nella tabella iman in cui è riferito il numero della notifica
		/// </summary>
		/// <param name="codDitta"></param>
		/// <param name="listaNotifiche">"33,44,55,23"</param>
		/// <param name="PathDestinazione"></param>
		/// <param name="bcancellaDocumenti"></param>
		/// <param name="CodiceBackUp"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool BackUpNotifiche(int codcategoria, string codDitta, string listaNotifiche, string PathDestinazione, bool bcancellaDocumenti, string CodiceBackUp, ref List<Documento> listaDocumentiToDelete, out string err, ref string LogBackUpNotifiche)
		{
			// Same selection and archiving as BackUpCategorie, but restricted to the IdCampo
			// values in listaNotifiche, with no date filter and without excluding rows that belong
			// to a lot. listaNotifiche is inserted as a comma-separated list such as "33,44", so
			// an empty string produces "in ()" and the query fails into the catch.
			err = "";
			try
			{


				SqlCommand sqlSelect = new SqlCommand();
				TestataProspettiva tbl = TestataProspettiva.GetByPk(codcategoria);

				string Categoria = "[P_" + tbl.Descrizione + "]";
				LogBackUpNotifiche = LogBackUpNotifiche + "Storicciazione notifiche : '" + tbl.Descrizione + "'." + Environment.NewLine;
				//Questa query restituisce tutti i record che risiedono nelle check con attributo archivia
				//e non associati ad alcun lotto
				var queryGetElencoDocumenti0 = "select IdCampo,[Padre Revisione] as rev       from AS_Lotti_Testata INNER JOIN AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto " +
				" RIGHT OUTER JOIN " + Categoria + " ON AS_Lotti_Corpo.CodCampo =" + Categoria + ".IdCampo";

				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " WHERE " + Categoria + ".[Storicizzabile]='S'";

				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[Storicizzato]='N'";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[CodiceDitta]=@codDitta";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[Ultima Revisione]='S'";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[UtenteFileEstratto]='' ";
				queryGetElencoDocumenti0 = queryGetElencoDocumenti0 + " AND  " + Categoria + ".[IdCampo] in (" + listaNotifiche + ")";

				SqlParameter paramDitta = new SqlParameter("@codDitta", codDitta ?? "");
				paramDitta.SqlDbType = SqlDbType.NVarChar;
				sqlSelect.Parameters.Add(paramDitta);

				sqlSelect.CommandText = queryGetElencoDocumenti0;
				var dtP_Categoria = TnetSql.ExecuteReader(sqlSelect);
				LogBackUpNotifiche = LogBackUpNotifiche + "Storicciazione categoria : '" + tbl.Descrizione + " Numero record da storicizzare: " + dtP_Categoria.Rows.Count.ToString() + "." + Environment.NewLine;

				var lstNotifiche = new List<Documento>();
				var listaDocumentiElaborati = new List<Documento>();
				if (StoricizzaRecord(codcategoria, codDitta, ref lstNotifiche, Categoria, dtP_Categoria, PathDestinazione,
					bcancellaDocumenti, CodiceBackUp, true, true, false, ref listaDocumentiToDelete, ref listaDocumentiElaborati, ref err,
					ref LogBackUpNotifiche))
				{
					CancellaFileFisici(listaDocumentiElaborati);
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception e)
			{
				err += "Errore in fase di storicizzazione delle notifiche. Err:" + e.Message;
				return false;
			}

		}
		/// <summary>
		/// Storicizza la lista dei record in tabella basandosi sull'elenco dtElencoDocumenti
		/// </summary>
		/// <param name="listaNotifiche">lista di notifiche da gestire nella tabella FE_Consolle_Notifiche</param>
		/// <param name="nomeTabella">Nome della categoria</param>
		/// <param name="dtElencoDocumenti">Elenco documenti</param>
		/// <param name="PathDestinazione">cartella destinazione</param>
		/// <param name="bSpostaFile">flag per attivare/dissabilitare la sposta file</param>
		/// <param name="bStopElaborazioneSeErrore">flag per stoppare l'elaborazione in caso di errore e lasciando il database in stato consistente</param>
		/// <param name="listaDocumentiToDelete"></param>
		/// <param name="err"></param>
		/// <param name="LogStorico"></param>
		/// <returns></returns>
		private static bool StoricizzaRecord(int codcategoria, string codDitta, ref List<Documento> listaNotifiche, string nomeTabella, DataTable dtElencoDocumenti, string PathDestinazione, bool bCancella, string CodiceBackUp, bool bSpostaFile, bool bSpostaRecord, bool bStopElaborazioneSeErrore, ref List<Documento> listaDocumentiToDelete, ref List<Documento> listaDocumentiElaborati, ref string err, ref string LogStorico)
		{

			// For each listed document, reads from nomeTabella the codDitta rows whose IdCampo is
			// the document's id or whose [Padre Revisione] equals its rev value, optionally copies
			// their files, and optionally copies the rows with their BUS_SalvataggioDoc,
			// MultiFile_Associazione, FE_Consolle and FE_Consolle_Notifiche rows to the backup,
			// marking them Storicizzato 'S' with CodiceBackUp. Work done for earlier documents is
			// not undone when a later one fails.
			try
			{
				SqlCommand sqlSelect;
				if (dtElencoDocumenti != null)
				{
					foreach (DataRow dr in dtElencoDocumenti.Rows)
					{
						sqlSelect = new SqlCommand();
						// Example: a listed row with IdCampo 10 and rev 4 fetches document 10 plus
						// every row whose [Padre Revisione] is 4.
						var QueryAddDocumenti = "select   *  FROM  " + nomeTabella;
						QueryAddDocumenti = QueryAddDocumenti + " WHERE (CodiceDitta=@codDitta";
						QueryAddDocumenti += " AND IdCampo=@idCampo ) ";
						QueryAddDocumenti = QueryAddDocumenti + " OR (CodiceDitta=@codDitta";
						QueryAddDocumenti += " AND [Padre Revisione]=@idRevisione ) ";

						SqlParameter param;
						param = new SqlParameter("@codDitta", codDitta ?? "");
						param.SqlDbType = SqlDbType.NVarChar;
						sqlSelect.Parameters.Add(param);

						param = new SqlParameter("@idCampo", dr["IdCampo"]);
						param.SqlDbType = SqlDbType.Int;
						sqlSelect.Parameters.Add(param);

						param = new SqlParameter("@idRevisione", dr["rev"]);
						param.SqlDbType = SqlDbType.Int;
						sqlSelect.Parameters.Add(param);


						sqlSelect.CommandText = QueryAddDocumenti;
						var dtP_Categoria = TnetSql.ExecuteReader(sqlSelect);
						if (dtP_Categoria != null && dtP_Categoria.Rows.Count > 0)
						{

							string PathBase = Parametri.GetPathBaseFileIndicizzati();
							string PathBaseFirmati = RALVENIA_Parametri.GetPathBaseFileFirmati();

							bool copiaFileOK = true;
							if (bSpostaFile)
							{
								copiaFileOK = SpostaFile(nomeTabella, PathDestinazione, ref LogStorico, dtP_Categoria, PathBase, PathBaseFirmati);
							}

							// A file failure with bStopElaborazioneSeErrore returns false at once;
							// without it only this document's record copy is skipped.
							if (!copiaFileOK)
							{
								if (bStopElaborazioneSeErrore)
								{
									LogStorico = LogStorico + "Elaborazione sospesa." + Environment.NewLine;
									return false;
								}
							}
							if (copiaFileOK && bSpostaRecord)
							{
								//Base dati
								copy_data(TnetSql._strConnBackUp, nomeTabella, dtP_Categoria);
								// The ids are integers joined into the IN lists of the
								// related-table queries, e.g. ids 10 and 12 give "IN (10,12)".
								var listaIdCampo = dtP_Categoria.Rows.OfType<DataRow>().Select(dr1 => dr1.Field<int>("IdCampo")).ToList();

								//Salvataggio doc
								var queryStringSalvDoc = new SqlCommand();
								var querySelSalvDoc = "select   *  FROM  BUS_SalvataggioDoc";
								querySelSalvDoc += " WHERE CodiceCategoria =" + codcategoria;
								var idDocumentiSalvDoc = String.Join(",", listaIdCampo.Select(x => x.ToString()).ToArray());
								querySelSalvDoc = querySelSalvDoc + " AND ChiaveRecordCategoria IN (" + idDocumentiSalvDoc + ")";
								queryStringSalvDoc.CommandText = querySelSalvDoc;
								var dtP_Categoria_SalvDoc = TnetSql.ExecuteReader(queryStringSalvDoc);

								copy_data(TnetSql._strConnBackUp, "BUS_SalvataggioDoc", dtP_Categoria_SalvDoc);


								//MultiFileAssociazione
								SqlCommand queryStringMultiFile_Associazione = new SqlCommand();
								var querySelectMultiFile_Associazione = "select   *  FROM  MultiFile_Associazione ";
								querySelectMultiFile_Associazione += " WHERE CodiceCategoria =" + codcategoria;
								querySelectMultiFile_Associazione = querySelectMultiFile_Associazione + " AND CodiceDittaCategoria =@codDitta";
								querySelectMultiFile_Associazione = querySelectMultiFile_Associazione + " AND CodCampoCategoria IN (" + idDocumentiSalvDoc + ")";

								SqlParameter paramDittaMultiFile = new SqlParameter("@codDitta", codDitta ?? "");
								paramDittaMultiFile.SqlDbType = SqlDbType.NVarChar;
								queryStringMultiFile_Associazione.Parameters.Add(paramDittaMultiFile);
								queryStringMultiFile_Associazione.CommandText = querySelectMultiFile_Associazione;
								var dtP_Categoria_MultiFileAssociazione = TnetSql.ExecuteReader(queryStringMultiFile_Associazione);
								copy_data(TnetSql._strConnBackUp, "MultiFile_Associazione", dtP_Categoria_MultiFileAssociazione);

								//FE_Console
								SqlCommand queryStringFE_Consolle = new SqlCommand();
								var querySelectsqlFE_Consolle = "select   *  FROM  FE_Consolle ";
								querySelectsqlFE_Consolle += " WHERE CodiceCategoria =" + codcategoria;
								querySelectsqlFE_Consolle = querySelectsqlFE_Consolle + " AND CodiceDitta =@codDitta";
								querySelectsqlFE_Consolle = querySelectsqlFE_Consolle + " AND ChiaveRecordCategoria IN (" + idDocumentiSalvDoc + ")";

								SqlParameter paramDittaConsolle = new SqlParameter("@codDitta", codDitta ?? "");
								paramDittaConsolle.SqlDbType = SqlDbType.NVarChar;
								queryStringFE_Consolle.Parameters.Add(paramDittaConsolle);
								queryStringFE_Consolle.CommandText = querySelectsqlFE_Consolle;
								var dtP_Categoria_FE_Consolle = TnetSql.ExecuteReader(queryStringFE_Consolle);
								copy_data(TnetSql._strConnBackUp, "FE_Consolle", dtP_Categoria_FE_Consolle);

								//FE_Consolle_Notifiche
								SqlCommand queryStringFE_Consolle_Notifiche = new SqlCommand();
								// Notifications are reached through FE_Consolle by ID_Record and
								// filtered on category and document ids, with no codDitta filter.
								var querySelQueryStringFE_Consolle_Notifiche =
									"select    FE_Consolle_Notifiche.*  FROM  FE_Consolle_Notifiche " +
									" INNER JOIN " +
									"FE_Consolle ON FE_Consolle_Notifiche.ID_Record = FE_Consolle.ID_Record";
								querySelQueryStringFE_Consolle_Notifiche += " WHERE FE_Consolle_Notifiche.CodiceCategoria =" + codcategoria;

								querySelQueryStringFE_Consolle_Notifiche = querySelQueryStringFE_Consolle_Notifiche +
								" AND FE_Consolle_Notifiche.CodCampoCategoria IN (" + idDocumentiSalvDoc + ")";

								queryStringFE_Consolle_Notifiche.CommandText = querySelQueryStringFE_Consolle_Notifiche;
								var dtP_Categoria_FE_Consolle_Notifiche = TnetSql.ExecuteReader(queryStringFE_Consolle_Notifiche);
								copy_data(TnetSql._strConnBackUp, "FE_Consolle_Notifiche", dtP_Categoria_FE_Consolle_Notifiche);

								//Salvo numero delle notifiche per ogni categoria
								if (dtP_Categoria_FE_Consolle_Notifiche != null)
								{
									// Each notification row becomes a Documento with its category
									// and ChiaveRecordCategoria; TryParse leaves 0 for a value
									// that is not an integer.
									foreach (DataRow item in dtP_Categoria_FE_Consolle_Notifiche.Rows)
									{
										int codCategoria = 0;
										int idDoc = 0;
										int.TryParse(item["CodiceCategoria"].ToString(), out codCategoria);
										int.TryParse(item["ChiaveRecordCategoria"].ToString(), out idDoc);

										Documento docTemp = new Documento();
										docTemp.idCategoria = codCategoria;
										docTemp.idDocumento = idDoc;
										listaNotifiche.Add(docTemp);
									}
								}

								//update a 'S' dei record di back 
								var QueryupdateStoricizzaSql = "update  " + nomeTabella + " set Storicizzato = 'S' , [Codice backup]=@codiceBackUp";
								QueryupdateStoricizzaSql = QueryupdateStoricizzaSql + " WHERE (CodiceDitta=@codDitta";
								QueryupdateStoricizzaSql += " AND IdCampo=@idCampo ) ";
								QueryupdateStoricizzaSql = QueryupdateStoricizzaSql + " OR (CodiceDitta=@codDitta";
								QueryupdateStoricizzaSql += " AND [Padre Revisione]=@idRevisione ) ";


								// The update reuses the selection's condition and parameters, so
								// it marks the same rows that were read and copied above.
								var cmd = new SqlCommand();
								SqlParameter param1;
								param1 = new SqlParameter("@idCampo", dr["IdCampo"]);
								param1.SqlDbType = SqlDbType.Int;
								cmd.Parameters.Add(param1);

								SqlParameter param2;
								param2 = new SqlParameter("@idRevisione", dr["rev"]);
								param2.SqlDbType = SqlDbType.Int;
								cmd.Parameters.Add(param2);

								SqlParameter param3;
								param3 = new SqlParameter("@codDitta", codDitta ?? "");
								param3.SqlDbType = SqlDbType.NVarChar;
								cmd.Parameters.Add(param3);

								SqlParameter param4;
								param4 = new SqlParameter("@codiceBackUp", CodiceBackUp ?? "");
								param4.SqlDbType = SqlDbType.NVarChar;
								cmd.Parameters.Add(param4);

								cmd.CommandText = QueryupdateStoricizzaSql;
								TnetSql.ExecuteNonQuery(cmd);

								// Every copied row, revisions included, becomes a Documento; it
								// joins listaDocumentiToDelete only when bCancella is set, but
								// always joins listaDocumentiElaborati, which the callers pass to
								// CancellaFileFisici.
								foreach (DataRow idoc in dtP_Categoria.Rows)
								{
									int idDocumento = idoc.Field<int>("IdCampo");
									string pathFile = idoc["PathFile"].ToString();
									string firmaDigitale = idoc["FirmaDigitale"].ToString();
									Documento DocToDelete = new Documento(codcategoria, idDocumento, pathFile, firmaDigitale);
									if (bCancella)
									{
										listaDocumentiToDelete.Add(DocToDelete);
									}
									listaDocumentiElaborati.Add(DocToDelete);
								}
							}
						}
					}
				}
				return true;
			}
			catch (Exception e)
			{
				// The full exception text, stack trace included, is appended to err.
				err += "Errore in fase di storicizzazione dei record. Err: " + e.ToString();
				return false;
			}

		}
		/// <summary>
		/// Sposta  file indicizzati
		/// </summary>
		/// <param name="nomeTabella"></param>
		/// <param name="PathDestinazione"></param>
		/// <param name="LogStorico"></param>
		/// <param name="dtP_Categoria"></param>
		/// <param name="PathArchivio"></param>
		/// <param name="PathFirmati"></param>
		/// <returns></returns>
		private static bool SpostaFile(string nomeTabella, string PathDestinazione, ref string LogStorico, DataTable dtP_Categoria, string PathArchivio, string PathFirmati)
		{
			// Copies each row's file from PathArchivio to PathDestinazione under the same relative
			// PathFile, plus the .p7m and .tsd siblings from PathFirmati for signed rows;
			// originals are not deleted here. A missing file is logged and the loop continues, and
			// the result is false when any main file, or both signed files of a signed row, were
			// missing.
			try
			{
				bool BeginCopy = false;
				foreach (DataRow idoc in dtP_Categoria.Rows)
				{
					//elaborazione dei file
					//pathFile+ Estensione (pathfile sempre senza pathnome);
					string pathFile = idoc["PathFile"].ToString();
					string pathFileFirmato = "";
					// Example: PathFile "Cartella Indicizzati\X\a.pdf" with destination D:\Bk
					// gives D:\Bk\Cartella Indicizzati\X\a.pdf; a signed row's copies go to
					// D:\Bk\Cartella Firmati\X\a.pdf.p7m and .tsd.
					string tmpFile = PathDestinazione + "\\" + pathFile;
					string orgFile = PathArchivio + "\\" + pathFile;


					string folderName = Path.GetDirectoryName(tmpFile);
					if (!Directory.Exists(folderName))
					{
						Directory.CreateDirectory(folderName);
					}
					//elaborazione dei file firmati
					//.tsd  time stamp document
					//p7m pades

					string firmaDigitale = idoc["FirmaDigitale"].ToString();
					string tmpPathNomeDocFirmato = "";
					string pathFileMarcato = "";
					string tmpPathNomeDocMarcato = "";
					if (firmaDigitale == "S")
					{
						tmpPathNomeDocFirmato = tmpFile.Replace("Cartella Indicizzati", "Cartella Firmati");

						var PathFile = pathFile.Replace("Cartella Indicizzati", "Cartella Firmati");

						if (File.Exists(PathFirmati + "\\" + PathFile + ".p7m"))
						{
							pathFileFirmato = PathFirmati + "\\" + PathFile + ".p7m";
							tmpPathNomeDocFirmato += ".p7m";
						}
						if (File.Exists(PathFirmati + "\\" + PathFile + ".tsd"))
						{
							pathFileMarcato = PathFirmati + "\\" + PathFile + ".tsd";
							tmpPathNomeDocMarcato = tmpFile.Replace("Cartella Indicizzati", "Cartella Firmati") + ".tsd";
						}
						
						// A signed row with neither .p7m nor .tsd counts as a failure; having only
						// one of them is accepted.
						if (string.IsNullOrEmpty(pathFileFirmato) && string.IsNullOrEmpty(pathFileMarcato))
						{
							BeginCopy = true;
							LogStorico = LogStorico + "Dalla categoria : '" + nomeTabella + "' il file firmato " + PathFirmati + "\\" + PathFile + " non è stato trovato." + Environment.NewLine;
						}



						//elaborazione dei file
						string folderNameFirmato = Path.GetDirectoryName(tmpPathNomeDocFirmato);
						if (!Directory.Exists(folderNameFirmato))
						{
							Directory.CreateDirectory(folderNameFirmato);
						}


					}






					//FileCopia
					if (File.Exists(orgFile))
					{
						// Overwrite is allowed, so running the archive again replaces earlier
						// copies.
						File.Copy(orgFile, tmpFile, true);
					}
					else
					{
						BeginCopy = true;
						LogStorico = LogStorico + "Dalla categoria : '" + nomeTabella + "' il file " + orgFile + " non è stato trovato." + Environment.NewLine;
					}

					if (pathFileFirmato != string.Empty)
					{
						if (File.Exists(pathFileFirmato))
						{
							File.Copy(pathFileFirmato, tmpPathNomeDocFirmato, true);
						}
					}
					if (pathFileMarcato != string.Empty)
					{
						if (File.Exists(pathFileMarcato))
						{
							File.Copy(pathFileMarcato, tmpPathNomeDocMarcato, true);
						}
					}



				}
				// BeginCopy is set for any missing file, so its negation reports whether every
				// expected file was found.
				return !BeginCopy;
			}
			catch (Exception e)
			{
				LogStorico = LogStorico + "Errore in sposta file.  ERR :" + e.ToString() + Environment.NewLine;
				return false;
			}
		}
		/// <summary>
		/// Restituisce il codice del back up corrente
		/// </summary>
		/// <returns></returns>
		public static string GetCodiceBAckUpCorrente()
		{
			// Reads BackUpStorico on the backup side and returns the CodiceBackUp of a row with
			// DBCorrente 'S', or an empty string when none exists; with several such rows the
			// first one returned wins.
			string CodiceBackUp = "";
			var query="SELECT    [CodiceBackUp] FROM [BackUpStorico]  where DBCorrente='S'";
			var dt = TnetSql.ExecuteReader(new SqlCommand(query),TnetSql._strConnBackUp);
			if (dt != null && dt.Rows.Count > 0)
			{
				CodiceBackUp = dt.Rows[0][0].ToString();
			}

			return CodiceBackUp;
		}


		/// <summary>
		/// Restituisce le categorie che risiedono nella tabella FE_Consolle_Notifiche
		/// </summary>
		/// <returns></returns>
		public static List<int> GetCategorieNotifiche()
		{
			// Distinct category codes present in the backup FE_Consolle_Notifiche; empty when
			// there are no rows, and a NULL code makes Convert.ToInt32 throw.
			List<int> categorieInseritNelFE_ConsolleNotifiche = new List<int>();
			var query= "SELECT        distinct [CodiceCategoria]  FROM [FE_Consolle_Notifiche]";

			var dt = TnetSql.ExecuteReader(new SqlCommand(query),TnetSql._strConnBackUp);
			if (dt != null && dt.Rows.Count > 0)
			{
				categorieInseritNelFE_ConsolleNotifiche = dt.AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList();
			}

			return categorieInseritNelFE_ConsolleNotifiche;
		}
		/// <summary>
		/// Restituisce le categorie che risiedono nella tabella AS_Lotti_Corpo
		/// </summary>
		/// <returns></returns>
		public static List<int> GetCategorieLotti()
		{
			// Distinct category codes present in the backup AS_Lotti_Corpo, with the same empty
			// and NULL behaviour as GetCategorieNotifiche.
			List<int> categorieInseritNelFE_ConsolleNotifiche = new List<int>();
			var query = "SELECT     distinct [CodCategoria]  FROM [AS_Lotti_Corpo]";
			var dt = TnetSql.ExecuteReader(new SqlCommand(query),TnetSql._strConnBackUp);
			if (dt != null && dt.Rows.Count > 0)
			{
				categorieInseritNelFE_ConsolleNotifiche = dt.AsEnumerable().Select(x => Convert.ToInt32(x[0])).ToList();
			}

			return categorieInseritNelFE_ConsolleNotifiche;
		}
		#region Restore 


		/// <summary>
		/// Restore Lotti
		/// </summary>
		/// <returns></returns>
		public static bool RestoreLotti(out string err)
		{

			// Restores every lot from the backup with no codDitta filter: each table is staged in
			// tmpBackUpRestore on the default side, rows whose key is missing are inserted, then
			// each matching row is overwritten with the backup values. AS_Lotti_Testata is keyed
			// by Codice and AS_Lotti_Corpo by CodLotto, CodCategoria and CodCampo.
			err = "";

			try
			{


				
				//nome tabella temporanea
				var tmpBackUpRestore = "tmpBackUpRestore";

				//Elimino la tabella
				var sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + tmpBackUpRestore +
											   "') ) DROP TABLE [dbo]." +
											   tmpBackUpRestore + "";

				//Salvo in tabella temporanea per bypassare il PK 
				var strsql = "select  *  FROM   AS_Lotti_Testata ";
				// The insert lists the columns returned by GetDatiInTableTmp and selects
				// tmpBackUpRestore.*, which lines up because the scratch table was created from
				// the same columns in the same order.
				List<string> lstCampiSql = GetDatiInTableTmp(strsql, tmpBackUpRestore, sqlDeleteTMP);


				// Insert intabella
				TnetSql.ExecuteNonQuery(" insert into AS_Lotti_Testata (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Testata  ON tmpBackUpRestore.Codice = AS_Lotti_Testata.Codice where  AS_Lotti_Testata.Codice is null");


				// Example: columns [Codice],[Stato] give
				// "[Codice]=tmpBackUpRestore.[Codice],[Stato]=tmpBackUpRestore.[Stato]"; key
				// columns are reassigned to equal values.
				var lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);


				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  AS_Lotti_Testata SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select tmpBackUpRestore.* FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.Codice = AS_Lotti_Testata.Codice ");



				strsql = "select  *  FROM   AS_Lotti_Corpo ";
				// Reusing the scratch name drops and recreates the table with the body table's
				// columns.
				lstCampiSql = GetDatiInTableTmp(strsql, tmpBackUpRestore, sqlDeleteTMP);
				// Insert intabella
				TnetSql.ExecuteNonQuery(" insert into AS_Lotti_Corpo (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Corpo  ON tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  where  AS_Lotti_Corpo.CodLotto is null");


				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  AS_Lotti_Corpo SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select tmpBackUpRestore.* FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  ");

				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}

		}


		/// <summary>
		/// Resture Lotti con filtro di ditta
		/// </summary>
		/// <param name="codDitta"></param>		
		/// <returns></returns>
		public static bool restoreLotti(string codDitta, out string err)
		{

			// Same staging, insert and update as RestoreLotti, limited to lots of codDitta; body
			// rows are chosen on the backup side by joining them to that codDitta's headers.
			err = "";
			
			try
			{
				
				//nome tabella temporanea
				var tmpBackUpRestore = "[tmpBackUpRestore]";

				//Elimino la tabella
				var sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + tmpBackUpRestore +
											   "') ) DROP TABLE [dbo]." +
											   tmpBackUpRestore + "";

				//Salvo in tabella temporanea per bypassare il PK 
				var strsql = "select  *  FROM   AS_Lotti_Testata  WHERE CodiceDitta = @codDitta";
				List<string> lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);

				// Insert intabella
				TnetSql.ExecuteNonQuery(" insert into AS_Lotti_Testata (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Testata  ON tmpBackUpRestore.codice = AS_Lotti_Testata.codice   where  AS_Lotti_Testata.codice is null");


				var lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);
				

				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  AS_Lotti_Testata SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.codice = AS_Lotti_Testata.codice ");



				strsql = "select  distinct AS_Lotti_Corpo.*  FROM    AS_Lotti_Testata INNER JOIN   AS_Lotti_Corpo ON AS_Lotti_Testata.Codice = AS_Lotti_Corpo.CodLotto  WHERE AS_Lotti_Testata.CodiceDitta = @codDitta";


				lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);

				//Insert
				TnetSql.ExecuteNonQuery(" insert into AS_Lotti_Corpo (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN AS_Lotti_Corpo  ON tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  where  AS_Lotti_Corpo.CodLotto is null");

				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  AS_Lotti_Corpo SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.CodLotto = AS_Lotti_Corpo.CodLotto and   tmpBackUpRestore.CodCategoria = AS_Lotti_Corpo.CodCategoria  and tmpBackUpRestore.CodCampo = AS_Lotti_Corpo.CodCampo  ");

				
				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert dei lotti. Err:" + e.Message;
				return false;
			}

		}


		/// <summary>
		/// Restore Fascicoli
		/// </summary>
		/// <param name="codDitta"></param>		
		/// <returns></returns>
		public static bool restoreFascicoli(string codDitta, out string err)
		{

			// Restores Fascicoli_Testa keyed by Codice and Fascicoli_Corpo keyed by CodFascicolo,
			// CodProspettiva and ChiaveProspettiva, both filtered on CodiceDitta, with the same
			// scratch-table insert-then-update steps.
			err = "";

			try
			{

				
				//nome tabella temporanea
				var tmpBackUpRestore = "[tmpBackUpRestore]";

				//Elimino la tabella
				var sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + tmpBackUpRestore +
											   "') ) DROP TABLE [dbo]." +
											   tmpBackUpRestore + "";

				//Salvo in tabella temporanea per bypassare il PK 
				var strsql = "select  *  FROM   Fascicoli_Testa  WHERE CodiceDitta = @codDitta";
				List<string> lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);

				//Insert
				TnetSql.ExecuteNonQuery(" insert into Fascicoli_Testa (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN Fascicoli_Testa  ON tmpBackUpRestore.Codice = Fascicoli_Testa.Codice   where  Fascicoli_Testa.codice is null");


				var lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				#region codice progessivo
				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  Fascicoli_Testa SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.codice = Fascicoli_Testa.codice ");
				#endregion


				//Categorie Fascicoli Corpo
				strsql = "select  *  FROM    Fascicoli_Corpo  WHERE CodiceDitta = @codDitta";




				lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);
				//Insert
				TnetSql.ExecuteNonQuery(" insert into Fascicoli_Corpo (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN Fascicoli_Corpo  ON tmpBackUpRestore.CodFascicolo = Fascicoli_Corpo.CodFascicolo   and   tmpBackUpRestore.CodProspettiva = Fascicoli_Corpo.CodProspettiva  and tmpBackUpRestore.ChiaveProspettiva = Fascicoli_Corpo.ChiaveProspettiva  where  Fascicoli_Corpo.CodFascicolo is null");

				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				//Update in tabella
				TnetSql.ExecuteNonQuery(" UPDATE  Fascicoli_Corpo SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.CodFascicolo = Fascicoli_Corpo.CodFascicolo  and   tmpBackUpRestore.CodProspettiva = Fascicoli_Corpo.CodProspettiva  and tmpBackUpRestore.ChiaveProspettiva = Fascicoli_Corpo.ChiaveProspettiva  ");


				return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}

		}

		/// <summary>
		/// Restore categorie
		/// </summary>
		/// <param name="codDitta"></param>
		/// <param name="codcategoria"></param>
		/// <param name="err"></param>
		/// <returns></returns>
		public static bool RestoreCategorie(int codcategoria, string codDitta, out string err, ref string LogBackUpCategorie)
		{

			// Restores one category's rows and related records from the backup. For each live
			// field it finds the backup field with the same NumCampo, copying it when name and
			// type agree and the live length is not smaller, or substituting ValDefault otherwise.
			// The codDitta rows are then staged and inserted or updated by CodiceDitta and
			// IdCampo, followed by BUS_SalvataggioDoc, MultiFile_Associazione, FE_Consolle and
			// FE_Consolle_Notifiche; with no backup rows for codDitta nothing is written and true
			// is returned.
			err = "";

			
			try
			{

				//Struttura prospettive on line
				string queryStrutturaProspettive= "Select * from StrutturaProspettive  where CodScheda= "+codcategoria.ToString();

				//Categoria di on line
				TestataProspettiva tbl = TestataProspettiva.GetByPk(codcategoria);
				string Categoria = "[P_" + tbl.Descrizione + "]";

				// The same structure query runs on both sides: the default side describes the live
				// table, the backup side the archived one.
				DataTable dtStrutturaProsOnLine =TnetSql.ExecuteReader( queryStrutturaProspettive);
				DataTable dtStrutturaProsBackUp = TnetSql.ExecuteReader(new SqlCommand(queryStrutturaProspettive), TnetSql._strConnBackUp);



				//Categoria nel db di back up
				var queryGetCategoriaOnline = "Select * from TestataProspettiva  where Codice= " + codcategoria.ToString();
				// The backup table name is read from the backup's own TestataProspettiva,
				// separately from the live name in Categoria, so the two can differ; a missing
				// record stops the restore.
				DataTable dtcodCategoria = TnetSql.ExecuteReader(new SqlCommand(queryGetCategoriaOnline), TnetSql._strConnBackUp);
				var NomeCategoria = "";
				if (dtcodCategoria != null && dtcodCategoria.Rows.Count > 0)
				{
					NomeCategoria = "[P_" + dtcodCategoria.Rows[0]["Descrizione"] + "]";
				}
				else
				{
					err += " Non è stata trovata la categoria con codice: '" + codcategoria.ToString() + "' nel db di back up ";
					return false;
				}

				//nome tabella temporanea
				var tmpBackUpRestore = "[tmpBackUpRestore]";




				var lstProprieta = "";
				var tmpBackUpRestorePropieta = "";
				
				//dtStrutturaProsOnLine presa dalla categoria dalla struttura delle prospettive dell'analisi struttura gestionale
				foreach (DataRow dr in dtStrutturaProsOnLine.Rows)
				{

					//dtStrutturaProsBackUp presa dalla tabella creata durante la storicizzazione
					//il DataTable deve essere considerato la chiave è la possibiltà di accedere ai dati in pancia alla tabella per la riga con quel numero campo
					//Posso i dati prelevandoli dua tabella di storico in comparazione a quelli di on line

					if (dr["Nome"].ToString() != "Codice backup")
					{
						
						// A live field with no backup field of the same NumCampo is left out of
						// both lists and receives no value; "Codice backup" is never restored.
						int NumeroCampo = Convert.ToInt32(dr["NumCampo"].ToString());
						var drStrutturaProsBackUp =
							dtStrutturaProsBackUp.AsEnumerable().Where(x => x.Field<int>("NumCampo") == NumeroCampo).FirstOrDefault();
						
						//se la categoria è phy nella prospettiva
						if (drStrutturaProsBackUp != null)
						{
							//concordanza struttura
							if (dr["Nome"].ToString().Trim().ToLower() == drStrutturaProsBackUp["Nome"].ToString().Trim().ToLower()
								&& dr["Tipo"].ToString().Trim().ToLower() == drStrutturaProsBackUp["Tipo"].ToString().Trim().ToLower()
								&& Convert.ToInt32(dr["Lunghezza"].ToString()) >= Convert.ToInt32(drStrutturaProsBackUp["Lunghezza"].ToString()))
							{
								lstProprieta += "[" + dr["Nome"].ToString() + "],";
								tmpBackUpRestorePropieta += tmpBackUpRestore + ".[" + dr["Nome"].ToString() + "],";
							}
							else
							{
								// Example: live field "Importo" of length 10 against a backup
								// length of 12 fails the test; with ValDefault "0" the backup
								// select reads "0 as [Importo]", while the scratch table still
								// supplies the column by name.
								if (dr["ValDefault"] != null && !string.IsNullOrEmpty(dr["ValDefault"].ToString()))
								{
									tmpBackUpRestorePropieta += tmpBackUpRestore + ".[" + dr["Nome"].ToString() + "],";
									// Type A defaults are quoted as text, type D is converted with
									// style 103 (dd/mm/yyyy), and other types are inserted as
									// written, so such a default must already be a valid SQL
									// literal.
									if (dr["Tipo"].ToString() == "A")
									{
										lstProprieta += "'" + dr["ValDefault"].ToString() + "' as [" + dr["Nome"].ToString() + "],";
									}
									else
									if (dr["Tipo"].ToString() == "D")
									{
										lstProprieta += " convert(datetime,'" + dr["ValDefault"].ToString() + "', 103) as [" + dr["Nome"].ToString() + "],";
									}
									else
									{
										lstProprieta += dr["ValDefault"].ToString() + " as [" + dr["Nome"].ToString() + "],";
									}
								}
							}
						}
					}
				}
				// When no field survives the mapping the category is not restored and the reason
				// is also appended to the log.
				if (String.IsNullOrEmpty(lstProprieta))
				{
					err = "Nessun numero campo della categoria on line è coerente con la categoria archiviata. Categoria non restorata: '" + tbl.Descrizione + "'";
					LogBackUpCategorie += err;
					return false;

				}

				// Strips the trailing comma the loop leaves after the last field.
				if (lstProprieta.LastIndexOf(",") > 0)
				{
					lstProprieta = lstProprieta.Substring(0, lstProprieta.LastIndexOf(","));
				}

				if (tmpBackUpRestorePropieta.LastIndexOf(",") > 0)
				{
					tmpBackUpRestorePropieta = tmpBackUpRestorePropieta.Substring(0, tmpBackUpRestorePropieta.LastIndexOf(","));
				}
				//colonne della categoria: lstProprieta porta per i campi non coerenti l'espressione del valore di default
				var lstCampiCategoria = tmpBackUpRestorePropieta.Replace(tmpBackUpRestore + ".", "");



				//dalla tabella delle eccezioni prelevo solo le proprietà coerenti con la categoria reale

				var strQuerySelectBackUpCategorie =
					"select   " + lstProprieta + "  FROM  " + NomeCategoria +" WHERE CodiceDitta=@codDitta";
				// The select runs on the backup side with lstProprieta, so mismatched fields
				// arrive already replaced by their defaults under the live column names.
				var dtbackup =TnetSql.ExecuteReader(GetCommandDitta(strQuerySelectBackUpCategorie, codDitta), TnetSql._strConnBackUp);

				//Elimino la tabella
				var sqlDeleteTMP = "IF EXISTS (SELECT * FROM sysobjects WHERE id = object_id(N'[dbo]." + tmpBackUpRestore +
											   "') ) DROP TABLE [dbo]." +
											   tmpBackUpRestore + "";


				if (dtbackup != null && dtbackup.Rows.Count > 0)
				{
					TnetSql.ExecuteNonQuery(new SqlCommand(sqlDeleteTMP));

					//Create Table in tmp
					#region Create temporanea
					TnetSql.ExecuteNonQuery(new SqlCommand(GetCreateFromDataTableSQL("tmpBackUpRestore", dtbackup)));
					#endregion

					//Save data in database
					copy_data(TnetSql.ConnectionString, tmpBackUpRestore, dtbackup);


					#region Insert Nome categoria
					// Inserts only rows whose CodiceDitta and IdCampo pair is missing from the
					// live table, so both columns must be among the mapped fields.
					var sqlCampi = " insert into " + Categoria + " (" + lstCampiCategoria + ")  SELECT   " + tmpBackUpRestorePropieta + " FROM            tmpBackUpRestore LEFT OUTER JOIN " + Categoria + "  ON tmpBackUpRestore.CodiceDitta = " + Categoria + ".[CodiceDitta] AND tmpBackUpRestore.IdCampo = " + Categoria + ".IdCampo where  " + Categoria +
										   ".IdCampo is null";


					TnetSql.ExecuteNonQuery(sqlCampi);



					// Matched rows are updated column by column, keys included, from the staged
					// values.
					var lstCampiSqlSet = lstCampiCategoria.Split(',').ToList().ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

					//Update
					TnetSql.ExecuteNonQuery(" UPDATE  " + Categoria + " SET " +string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where tmpBackUpRestore.CodiceDitta=" + Categoria + ".[CodiceDitta] AND tmpBackUpRestore.IdCampo = " + Categoria + ".IdCampo");
					#endregion
		
		
					#region update BUS_SalvataggioDoc
					var strsql = "select  *  FROM   BUS_SalvataggioDoc  WHERE CodiceCategoria = " + codcategoria;
					// BUS_SalvataggioDoc rows are taken for the category without a codDitta
					// filter, inserted when no live row has the same CodiceCategoria and Id, and
					// updated where CodiceCategoria, ChiaveRecordCategoria and Id all match.
					List<string> lstCampiSql = GetDatiInTableTmp(strsql, tmpBackUpRestore, sqlDeleteTMP);

					//Insert
					sqlCampi = " insert into BUS_SalvataggioDoc (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN BUS_SalvataggioDoc  ON tmpBackUpRestore.CodiceCategoria = BUS_SalvataggioDoc.CodiceCategoria  and BUS_SalvataggioDoc.[Id]=tmpBackUpRestore.[Id]  where  BUS_SalvataggioDoc.CodiceCategoria is null";

					TnetSql.ExecuteNonQuery(sqlCampi);

					#region Ricerca obsoleta non univoca
					lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

					//Update in tabella

					TnetSql.ExecuteNonQuery(" UPDATE  BUS_SalvataggioDoc SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.CodiceCategoria = BUS_SalvataggioDoc.CodiceCategoria  and tmpBackUpRestore.ChiaveRecordCategoria = BUS_SalvataggioDoc.ChiaveRecordCategoria    and BUS_SalvataggioDoc.[Id]=tmpBackUpRestore.[Id]");
					#endregion
					#endregion

					#region MultiFile_Corpo
					strsql = "select   *  FROM  MultiFile_Associazione " + " WHERE CodiceCategoria =" + codcategoria +
							 " AND CodiceDittaCategoria =@codDitta";


				// MultiFile_Associazione rows of the category and codDitta are inserted when the
				// category, codDitta and IdAssociazione triple is missing, and updated by
				// IdAssociazione alone.
				lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);
				//Insert
				sqlCampi =
					" insert into MultiFile_Associazione (" + string.Join(",", lstCampiSql.ToArray()) +
					") " +
					"SELECT   tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN MultiFile_Associazione  " +
					" ON tmpBackUpRestore.CodiceCategoria = MultiFile_Associazione.CodiceCategoria " +
					" AND tmpBackUpRestore.CodiceDittaCategoria = MultiFile_Associazione.CodiceDittaCategoria " +
					" AND tmpBackUpRestore.IdAssociazione = MultiFile_Associazione.IdAssociazione " +
					" where  MultiFile_Associazione.CodiceCategoria is null";

				TnetSql.ExecuteNonQuery(sqlCampi);

				//Update in tabella
				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				TnetSql.ExecuteNonQuery(" UPDATE  MultiFile_Associazione SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select * FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.IdAssociazione = MultiFile_Associazione.IdAssociazione  ");
				#endregion

				#region Console
				strsql = "select   *  FROM  FE_Consolle " + " WHERE CodiceCategoria =" + codcategoria +
							 " AND CodiceDitta =@codDitta";


				// FE_Consolle rows of the category and codDitta are inserted when category,
				// codDitta and ID_Record are missing, and updated on category and ID_Record.
				lstCampiSql = GetDatiInTableTmp(GetCommandDitta(strsql, codDitta), tmpBackUpRestore, sqlDeleteTMP);
				//Insert
				sqlCampi =
					" insert into FE_Consolle (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT   tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN FE_Consolle " +
					" ON tmpBackUpRestore.CodiceCategoria = FE_Consolle.CodiceCategoria " +
					" AND tmpBackUpRestore.CodiceDitta = FE_Consolle.CodiceDitta " +
					" AND  tmpBackUpRestore.ID_Record = FE_Consolle.ID_Record  where  FE_Consolle.CodiceCategoria is null";

				TnetSql.ExecuteNonQuery(sqlCampi);

				//Update in tabella
				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				TnetSql.ExecuteNonQuery(" UPDATE  FE_Consolle SET " + string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select tmpBackUpRestore.* FROM tmpBackUpRestore )  tmpBackUpRestore  where  tmpBackUpRestore.CodiceCategoria = FE_Consolle.CodiceCategoria   AND  tmpBackUpRestore.ID_Record = FE_Consolle.ID_Record   ");
				#endregion

				#region FE_Consolle_Notifiche
				strsql = " SELECT * fROM  FE_Consolle_Notifiche WHERE CodiceCategoria=" + codcategoria??"";

				// IDENTITY_INSERT is switched on around the insert so the archived Id_Notifica
				// values are kept instead of being regenerated; SQL Server allows it on one table
				// per session at a time, hence the off at the end.
				var sqlIdentityInsert = " set identity_insert FE_Consolle_Notifiche on" + Environment.NewLine;

				lstCampiSql = GetDatiInTableTmp(strsql, tmpBackUpRestore, sqlDeleteTMP);
				
				//Insert
				sqlCampi = " insert into FE_Consolle_Notifiche (" + string.Join(",", lstCampiSql.ToArray()) + ")  SELECT   tmpBackUpRestore.*  FROM            tmpBackUpRestore LEFT OUTER JOIN FE_Consolle_Notifiche " +
					" ON tmpBackUpRestore.CodiceCategoria = FE_Consolle_Notifiche.CodiceCategoria " +
					" ANd tmpBackUpRestore.Id_Notifica = FE_Consolle_Notifiche.Id_Notifica " +
					 " where  FE_Consolle_Notifiche.CodiceCategoria is null";

				sqlCampi = sqlIdentityInsert + sqlCampi+Environment.NewLine
				+" set identity_insert FE_Consolle_Notifiche off" + Environment.NewLine;
				TnetSql.ExecuteNonQuery(sqlCampi);

				//Update in tabella
				if (lstCampiSql.Contains("[Id_Notifica]"))
				{
					// Id_Notifica is removed from the SET list because an identity column cannot
					// be updated; it remains the match key.
					lstCampiSql.Remove("[Id_Notifica]");
				}
				
				lstCampiSqlSet = lstCampiSql.ConvertAll<string>(x => x.ToString() + "=tmpBackUpRestore." + x.ToString() as string);

				var sqlUpdateString = " UPDATE  FE_Consolle_Notifiche SET " +
					string.Join(",", lstCampiSqlSet.ToArray()) + "FROM ( select tmpBackUpRestore.* " +
					"FROM tmpBackUpRestore )  tmpBackUpRestore  where   " +
					"tmpBackUpRestore.Id_Notifica = FE_Consolle_Notifiche.Id_Notifica   ";
				TnetSql.ExecuteNonQuery(sqlUpdateString);
				#endregion
				}


			

			return true;
			}
			catch (Exception e)
			{
				err += "Errore in fase di insert delle tabelle. Err:" + e.Message;
				return false;
			}
		}

		/// <summary>
		/// create la tabella tmp e restituisce la lista dei campi
		/// </summary>
		/// <param name="strsql"></param>
		/// <param name="tmpBackUpRestore"></param>
		/// <param name="sqlDeleteTMP"></param>
		/// <returns></returns>
		private static List<string> GetDatiInTableTmp(string strsql, string tmpBackUpRestore,  string sqlDeleteTMP)
		{
			// Wraps plain SQL in a command with no parameters for the overload below.
			return GetDatiInTableTmp(new SqlCommand(strsql), tmpBackUpRestore, sqlDeleteTMP);
		}

		private static SqlCommand GetCommandDitta(string query, string codDitta)
		{
			SqlCommand cmd = new SqlCommand(query);
			SqlParameter param = new SqlParameter("@codDitta", codDitta ?? "");
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);
			return cmd;
		}

		/// <summary>
		/// Reads the rows on the backup side, then on the default side drops and recreates the
		/// scratch table from the DataTable's columns, bulk-copies the rows into it and returns the
		/// bracketed column names in column order. The create always uses the name
		/// tmpBackUpRestore, so the tmpBackUpRestore argument must name that same table; an empty
		/// result still creates the table and returns its columns.
		/// </summary>
		private static List<string> GetDatiInTableTmp(SqlCommand cmdSelect, string tmpBackUpRestore, string sqlDeleteTMP)
		{
			var dt = TnetSql.ExecuteReader(cmdSelect, TnetSql._strConnBackUp);


			TnetSql.ExecuteNonQuery(new SqlCommand(sqlDeleteTMP));
			TnetSql.ExecuteNonQuery(new SqlCommand(GetCreateFromDataTableSQL("tmpBackUpRestore", dt)));
			
			copy_data(TnetSql.ConnectionString, tmpBackUpRestore, dt);

			var lstCampiSql = new List<string>();
			foreach (DataColumn item in dt.Columns)
			{
				lstCampiSql.Add("[" + item.ColumnName + "]");
			}
			return lstCampiSql;
		}
		#endregion
		#region  UTILITY
		
		
		/// <summary>
		/// Restituisce la statement della creazione fisica di una tabella
		/// </summary>
		/// <param name="tableName"></param>
		/// <param name="table"></param>
		/// <returns></returns>
		public static string GetCreateFromDataTableSQL(string tableName, DataTable table)
		{
			// Every column is declared nullable with the type from SQLGetType. Example: Id (Int32)
			// and Nome (String, MaxLength -1) with no primary key give "CREATE TABLE [t] (\n[Id]
			// INT NULL ,\n[Nome] VARCHAR(Max) NULL \n)".
			string sql = "CREATE TABLE [" + tableName + "] (\n";
			foreach (DataColumn column in table.Columns)
			{
				sql += "[" + column.ColumnName + "] " +
					   SQLGetType(column) + " NULL ,\n";


			}
			// TrimEnd removes the final comma and newline; the space before them remains and SQL
			// ignores it.
			sql = sql.TrimEnd(new char[] { ',', '\n' }) + "\n";
			// A PRIMARY KEY clause is added only when the DataTable declares one.
			if (table.PrimaryKey.Length > 0)
			{
				sql += "CONSTRAINT [PK_" + tableName + "] PRIMARY KEY CLUSTERED (";
				foreach (DataColumn column in table.PrimaryKey)
				{
					sql += "[" + column.ColumnName + "],";
				}
				sql = sql.TrimEnd(new char[] { ',' }) + "))\n";
			}
			else
			{
				sql += ")";
			}


			return sql;
		}

		/// <summary>
		/// Crea la tabella passandogli il nome e il database
		/// </summary>
		/// <param name="table"></param>
		/// <param name="_tableName"></param>
		/// <returns></returns>
		public object CreateFromDataTable(DataTable table, string _tableName)
		{

			// Runs the generated CREATE TABLE through TnetSql.ExecuteNonQuery and returns its
			// result as object.
			return TnetSql.ExecuteNonQuery(GetCreateFromDataTableSQL(_tableName, table));
		}


		/// <summary>
		/// Maps a CLR type name to a SQL type; types not listed, such as Boolean, Guid or byte
		/// arrays, throw, so a source table with such a column cannot be staged. A String size of
		/// -1 gives VARCHAR(Max).
		/// </summary>
		public static string SQLGetType(object type, int columnSize, int numericPrecision, int numericScale)
		{
			switch (type.ToString())
			{
				case "System.String":
					return "VARCHAR(" + (columnSize == -1 ? "Max" : columnSize.ToString()) + ")";
				// Decimal gives REAL when a scale is present, BIGINT above precision 10, and INT
				// otherwise; since the DataColumn overload passes precision 10 and scale 2, every
				// Decimal column reaching it becomes REAL.
				case "System.Decimal":
					if (numericScale > 0)
						return "REAL";
					else if (numericPrecision > 10)
						return "BIGINT";
					else
						return "INT";
				case "System.Double":
				case "System.Single":
					return "REAL";
				case "System.Int64":
					return "BIGINT";
				case "System.Int16":
				case "System.Int32":
					return "INT";
				case "System.DateTime":
					return "DATETIME";
				default:
					throw new Exception(type.ToString() + " not implemented.");
			}
		}
		/// <summary>
		/// Reads the four values from a schema-table row; a DBNull size, precision or scale becomes
		/// empty text and int.Parse throws.
		/// </summary>
		public static string SQLGetType(DataRow schemaRow)
		{
			return SQLGetType(schemaRow["DataType"], int.Parse(schemaRow["ColumnSize"].ToString()),
				   int.Parse(schemaRow["NumericPrecision"].ToString()), int.Parse(schemaRow["NumericScale"].ToString()));
		}
		/// <summary>
		/// DataColumn carries no precision or scale, so fixed values 10 and 2 are passed; MaxLength
		/// is -1 unless the table's schema set a limit.
		/// </summary>
		public static string SQLGetType(DataColumn column)
		{
			return SQLGetType(column.DataType, column.MaxLength, 10, 2);
		}

		/// <summary>
		/// Copia tutte le cartelle della lista come copia delle cartelle corrispondenti dei lotti
		/// </summary>
		/// <param name="sourceDirName"></param>
		/// <param name="destDirName"></param>
		/// <param name="copySubDirs"></param>
		private static void DirectoryCopy(string sourceDirName, string destDirName, bool copySubDirs)
		{
			// Get the subdirectories for the specified directory.
			DirectoryInfo dir = new DirectoryInfo(sourceDirName);
			DirectoryInfo[] dirs = dir.GetDirectories();

			if (!dir.Exists)
			{
				throw new DirectoryNotFoundException(
					"Source directory does not exist or could not be found: "
					+ sourceDirName);
			}
			// The destination folder is created when missing and reused when present.
			if (!Directory.Exists(destDirName))
			{
				Directory.CreateDirectory(destDirName);
			}
			// Get the files in the directory and copy them to the new location.
			FileInfo[] files = dir.GetFiles();
			foreach (FileInfo file in files)
			{
				string temppath = Path.Combine(destDirName, file.Name);
				// Files are copied without overwrite, so a file already at the destination raises
				// IOException and stops the copy partway.
				file.CopyTo(temppath, false);
			}

			if (copySubDirs)
			{
				// Copy the subdirectories.
				foreach (DirectoryInfo subdir in dirs)
				{
					string temppath = Path.Combine(destDirName, subdir.Name);
					// Recurses with the same flag, so true copies the whole tree depth-first.
					DirectoryCopy(subdir.FullName, temppath, copySubDirs);
				}
			}
		}

		#endregion
		#endregion
		#endregion
}

}
