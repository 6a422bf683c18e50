/*
 * Maps rows of the BUS_LinkOggettiCategorie table, each tying a CodOggetto to a CodCategoria under
 * a seven-column key, onto instances of this class and back. Reads go through GetByDataReader,
 * which builds one instance per row with GetByReaderRow, or through BUS_LinkOggettiCategorie_Query
 * filters. Writes use parameterized commands filled by AddParameters, after Verifica has checked
 * string lengths. Updates that move the series, register or category batch a second command for
 * the matching BUS_Link_CampiOggetto_CampiCategoria row, and the duplication methods copy both
 * tables between AziendaBusiness values. IsNew, true after construction and false after loading,
 * makes Save pick Insert or Update.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Linq;

using Utility;
namespace DB
{
	#region Classe BUS_LinkOggettiCategorie
	/// <summary>
	/// Holds one link row. Every column is kept as a reference or nullable value, so a missing
	/// value can be written back as DBNull rather than as an empty string or zero.
	/// </summary>
	public class BUS_LinkOggettiCategorie : EntityGeneric
	{
		#region Membri di classe

		/// <summary>
		/// AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, Serie, Registro and
		/// FiltroWhere together form the key that GetByPk, GetUpdateCommand and GetDeleteCommand
		/// match on; the other fields are data columns.
		/// </summary>
		private string _AziendaBusiness;
		private string _CodOggetto;
		private int? _ProgressivoTipo;
		private int? _CodCategoria;
		private string _TipologiaOggetto;
		/// <summary>
		/// The single-character flag fields start as "N" in the constructor, and Verifica rejects
		/// them when they are longer than one character.
		/// </summary>
		private string _ArchiviazioneAutomatica;
		private string _Serie;
		private string _FascicoloAutomatico;
		private string _TabellaGestionale;
		private string _ArchiviazioneConBarcode;
		private string _Registro;
		/// <summary>
		/// FiltroWhere is part of the key, is the only string sent as NVarChar, and may hold up to
		/// 250 characters.
		/// </summary>
		private string _FiltroWhere;
		private int? _wmt_Codice;
		private string _FascicoliAutomaticiContabilizzazione;
		private string _ArchiviazioneAutomaticaMassiva;

			//valori di comodo per le get e set
		private bool _IsNew;

		#endregion
		
		#region Proprieta' di classe
		public string AziendaBusiness { get {return _AziendaBusiness; } set {_AziendaBusiness = value;} }
		public string CodOggetto { get {return _CodOggetto; } set {_CodOggetto = value;} }
		public int? ProgressivoTipo { get {return _ProgressivoTipo; } set {_ProgressivoTipo = value;} }
		public int? CodCategoria { get {return _CodCategoria; } set {_CodCategoria = value;} }
		public string TipologiaOggetto { get {return _TipologiaOggetto; } set {_TipologiaOggetto = value;} }
		public string ArchiviazioneAutomatica { get {return _ArchiviazioneAutomatica; } set {_ArchiviazioneAutomatica = value;} }
		public string Serie { get {return _Serie; } set {_Serie = value;} }
		public string FascicoloAutomatico { get {return _FascicoloAutomatico; } set {_FascicoloAutomatico = value;} }
		public string TabellaGestionale { get {return _TabellaGestionale; } set {_TabellaGestionale = value;} }
		public string ArchiviazioneConBarcode { get {return _ArchiviazioneConBarcode; } set {_ArchiviazioneConBarcode = value;} }
		public string Registro { get {return _Registro; } set {_Registro = value;} }
		public string FiltroWhere { get {return _FiltroWhere; } set {_FiltroWhere = value;} }
		public int? wmt_Codice { get {return _wmt_Codice; } set {_wmt_Codice = value;} }
		public string FascicoliAutomaticiContabilizzazione { get {return _FascicoliAutomaticiContabilizzazione; } set {_FascicoliAutomaticiContabilizzazione = value;} }
		public string ArchiviazioneAutomaticaMassiva { get {return _ArchiviazioneAutomaticaMassiva; } set {_ArchiviazioneAutomaticaMassiva = value;} }

		//proprietà di comodo
		public int NN_ProgressivoTipo
		{
			// Convert.ToInt32 receives the boxed nullable, so a null ProgressivoTipo arrives as a
			// null object and yields 0, while 12 yields 12. The catch is a fallback that also
			// returns 0, so this property cannot tell null apart from a stored 0.
			get
			{
				try
				{
				    return Convert.ToInt32(_ProgressivoTipo);
				}
				catch
				{
				    return 0;
				}
			}
		}

		/// <summary>
		/// Same conversion as NN_ProgressivoTipo: a null CodCategoria reads as 0.
		/// </summary>
		public int NN_CodCategoria
		{
			get
			{
				try
				{
				    return Convert.ToInt32(_CodCategoria);
				}
				catch
				{
				    return 0;
				}
			}
		}

		/// <summary>
		/// Same conversion as NN_ProgressivoTipo: a null wmt_Codice reads as 0.
		/// </summary>
		public int NN_wmt_Codice
		{
			get
			{
				try
				{
				    return Convert.ToInt32(_wmt_Codice);
				}
				catch
				{
				    return 0;
				}
			}
		}

		/// <summary>
		/// The constructor sets this to true and GetByReaderRow sets it to false. Save and
		/// GetSaveCommand read it to choose INSERT or UPDATE, and nothing in this class resets it
		/// after a successful insert.
		/// </summary>
		public bool IsNew { get {return _IsNew; } set {_IsNew = value;} }

		#endregion
		
		#region Costruttori

		/// <summary>
		/// A fresh object is marked new and gets "N" for each of the five flag columns and empty
		/// strings for TipologiaOggetto and TabellaGestionale, so an insert without explicit values
		/// writes these rather than NULL. The key fields stay null.
		/// </summary>
		public BUS_LinkOggettiCategorie()
			{
			_IsNew = true;
			_TipologiaOggetto = "";
			_ArchiviazioneAutomatica = "N";
			_FascicoloAutomatico = "N";
			_TabellaGestionale = "";
			_ArchiviazioneConBarcode = "N";
			_FascicoliAutomaticiContabilizzazione = "N";
			_ArchiviazioneAutomaticaMassiva = "N";
			} 
		#endregion
		
		#region Metodi di Reperimento di una classe
		/// <summary>
		/// Copies one reader row into a new instance, reading all fifteen columns by name, so the
		/// reader must expose every one of them, as the SELECT * queries here do. A DBNull column
		/// is skipped and keeps the constructor default: a NULL ArchiviazioneAutomatica reads back
		/// as "N" and a NULL TipologiaOggetto as "", not null. The result is marked not new, so
		/// Save will update it.
		/// </summary>
		private static BUS_LinkOggettiCategorie GetByReaderRow(SqlDataReader rd)
		{
			BUS_LinkOggettiCategorie est = new BUS_LinkOggettiCategorie();
			//Setto le proprietà della classe
				if (rd["AziendaBusiness"] != DBNull.Value)
					est.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
				if (rd["CodOggetto"] != DBNull.Value)
					est.CodOggetto = Convert.ToString(rd["CodOggetto"]);
				if (rd["ProgressivoTipo"] != DBNull.Value)
					est.ProgressivoTipo = Convert.ToInt32(rd["ProgressivoTipo"]);
				if (rd["CodCategoria"] != DBNull.Value)
					est.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
				if (rd["TipologiaOggetto"] != DBNull.Value)
					est.TipologiaOggetto = Convert.ToString(rd["TipologiaOggetto"]);
				if (rd["ArchiviazioneAutomatica"] != DBNull.Value)
					est.ArchiviazioneAutomatica = Convert.ToString(rd["ArchiviazioneAutomatica"]);
				if (rd["Serie"] != DBNull.Value)
					est.Serie = Convert.ToString(rd["Serie"]);
				if (rd["FascicoloAutomatico"] != DBNull.Value)
					est.FascicoloAutomatico = Convert.ToString(rd["FascicoloAutomatico"]);
				if (rd["TabellaGestionale"] != DBNull.Value)
					est.TabellaGestionale = Convert.ToString(rd["TabellaGestionale"]);
				if (rd["ArchiviazioneConBarcode"] != DBNull.Value)
					est.ArchiviazioneConBarcode = Convert.ToString(rd["ArchiviazioneConBarcode"]);
				if (rd["Registro"] != DBNull.Value)
					est.Registro = Convert.ToString(rd["Registro"]);
				if (rd["FiltroWhere"] != DBNull.Value)
					est.FiltroWhere = Convert.ToString(rd["FiltroWhere"]);
				if (rd["wmt_Codice"] != DBNull.Value)
					est.wmt_Codice = Convert.ToInt32(rd["wmt_Codice"]);
				if (rd["FascicoliAutomaticiContabilizzazione"] != DBNull.Value)
					est.FascicoliAutomaticiContabilizzazione = Convert.ToString(rd["FascicoliAutomaticiContabilizzazione"]);
				if (rd["ArchiviazioneAutomaticaMassiva"] != DBNull.Value)
					est.ArchiviazioneAutomaticaMassiva = Convert.ToString(rd["ArchiviazioneAutomaticaMassiva"]);

			est.IsNew = false;
		return est;
		}

        /// <summary>
        /// Loads every row of the table, with no filter and no ordering.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollection()
        {
	        // SELECT * supplies every column that GetByReaderRow reads by name.
	        SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_LinkOggettiCategorie ");
	        return GetByDataReader(cmd);
        }

        /// <summary>
        /// ColsOrder is appended verbatim after ORDER BY, so it must be a valid column list such as
        /// "CodOggetto, Serie DESC". An empty string leaves ORDER BY with nothing after it, which
        /// SQL Server rejects.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollection_Ord(string ColsOrder)
        {
	        SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_LinkOggettiCategorie ORDER BY " + ColsOrder + " ");
	        return GetByDataReader(cmd);
        }

        /// <summary>
        /// Same unfiltered read as GetAllCollection, but returned as the DataTable produced by
        /// TnetSql.ExecuteReader instead of as objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
	        return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkOggettiCategorie");
        }

        /// <summary>
        /// Ordered DataTable variant, with the same verbatim ColsOrder rule as
        /// GetAllCollection_Ord.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
	        return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkOggettiCategorie ORDER BY " + ColsOrder + " ");
        }

		/// <summary>
		/// Runs a caller-built command on a new connection from TnetSql.ConnectionString, replacing
		/// any connection already set on cmd, and materializes each row with GetByReaderRow. The
		/// reader and connection are closed in the finally block whether reading succeeds or
		/// throws. Any error is rethrown as a plain Exception that keeps the original as its inner
		/// exception.
		/// </summary>
		public static BUS_LinkOggettiCategorie_Collection GetByDataReader(SqlCommand cmd)
		{
			BUS_LinkOggettiCategorie_Collection collAT = new BUS_LinkOggettiCategorie_Collection();
			SqlConnection con = new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = con;
			con.Open();
			// The paging total is read only once, from the first row.
			bool bPrimaVolta = true;
			SqlDataReader rd = null;
			try
			{
				rd = cmd.ExecuteReader();

				// Rows are appended in reader order, so an ORDER BY in cmd carries through to the
				// collection.
				while (rd.Read())
				{
				if (bPrimaVolta)
				{
					bPrimaVolta = false;
					// A query without a totaleRigheQuery column makes the indexer throw, and a
					// value that is not a boxed int makes the cast throw. Both are swallowed, and
					// TotaleRighePerPaginazione is then left unset here.
					try
					{
						collAT.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
					}
					catch {}
				}
				collAT.Add(GetByReaderRow(rd));
				}

			}
			catch (SqlException eSQL)
			{
				// SqlException and every other exception are wrapped the same way, keeping the
				// message and passing the original as InnerException.
				throw new Exception(eSQL.Message, eSQL);
			}
			catch (Exception e)
			{
				throw new Exception(e.Message, e);
			}
			finally
			{
				// rd stays null when ExecuteReader itself failed, hence the null check before the
				// reader is closed ahead of the connection.
				if (rd != null && !rd.IsClosed)
					rd.Close();
				con.Close();
				con.Dispose();
			}

			return collAT;
		}


		/// <summary>
		/// Looks a row up by all seven key columns through BUS_LinkOggettiCategorie_Query and
		/// returns the first match, or null when nothing matches. TipologiaOggetto is not among the
		/// filters.
		/// </summary>
		public static BUS_LinkOggettiCategorie GetByPk
		(
			object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, //campi normali 
			object par_Serie,object par_Registro, object par_FiltroWhere)
		{
			BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
			est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
			est.AddWhereUguale("CodOggetto", par_CodOggetto);
			est.AddWhereUguale("ProgressivoTipo", par_ProgressivoTipo);
			est.AddWhereUguale("CodCategoria", par_CodCategoria);
			est.AddWhereUguale("Serie", par_Serie);
			est.AddWhereUguale("Registro", par_Registro);
			est.AddWhereUguale("FiltroWhere", par_FiltroWhere);

			BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
			// If more than one row matches, the first one the query returns is used.
			if (collBUS_LinkOggettiCategorie.Count > 0)
				return collBUS_LinkOggettiCategorie[0];
			else
				return null;
		}


		#endregion
		
		#region Metodi di Scrittura

		/// <summary>
		/// Adds one parameter per column, fifteen in all, each named @ plus the column name. Null
		/// fields become DBNull, and each SqlDbType is fixed: Int for the three nullable ints,
		/// NVarChar for FiltroWhere and VarChar for the rest. The insert and update commands share
		/// this set even when their SQL references only some of the names. AddParametersSerie,
		/// AddParametersRegistro, AddParametersCategoria and Update(objOriginale) add their extra
		/// parameters after calling it.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par;
			if (_AziendaBusiness == null)
				par = new SqlParameter("@AziendaBusiness", DBNull.Value);
			else
				par = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_CodOggetto == null)
				par = new SqlParameter("@CodOggetto", DBNull.Value);
			else
				par = new SqlParameter("@CodOggetto", _CodOggetto);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_ProgressivoTipo == null)
				par = new SqlParameter("@ProgressivoTipo", DBNull.Value);
			else
				par = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
			// Setting SqlDbType after construction overrides the type SqlParameter would infer
			// from the value, so a DBNull parameter still goes out as Int.
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (_CodCategoria == null)
				par = new SqlParameter("@CodCategoria", DBNull.Value);
			else
				par = new SqlParameter("@CodCategoria", _CodCategoria);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (_TipologiaOggetto == null)
				par = new SqlParameter("@TipologiaOggetto", DBNull.Value);
			else
				par = new SqlParameter("@TipologiaOggetto", _TipologiaOggetto);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_ArchiviazioneAutomatica == null)
				par = new SqlParameter("@ArchiviazioneAutomatica", DBNull.Value);
			else
				par = new SqlParameter("@ArchiviazioneAutomatica", _ArchiviazioneAutomatica);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_Serie == null)
				par = new SqlParameter("@Serie", DBNull.Value);
			else
				par = new SqlParameter("@Serie", _Serie);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_FascicoloAutomatico == null)
				par = new SqlParameter("@FascicoloAutomatico", DBNull.Value);
			else
				par = new SqlParameter("@FascicoloAutomatico", _FascicoloAutomatico);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_TabellaGestionale == null)
				par = new SqlParameter("@TabellaGestionale", DBNull.Value);
			else
				par = new SqlParameter("@TabellaGestionale", _TabellaGestionale);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_ArchiviazioneConBarcode == null)
				par = new SqlParameter("@ArchiviazioneConBarcode", DBNull.Value);
			else
				par = new SqlParameter("@ArchiviazioneConBarcode", _ArchiviazioneConBarcode);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_Registro == null)
				par = new SqlParameter("@Registro", DBNull.Value);
			else
				par = new SqlParameter("@Registro", _Registro);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_FiltroWhere == null)
				par = new SqlParameter("@FiltroWhere", DBNull.Value);
			else
				par = new SqlParameter("@FiltroWhere", _FiltroWhere);
			// GetDeleteCommand and Update(objOriginale) use the same NVarChar type for
			// FiltroWhere, so all three commands compare it the same way.
			par.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par);
			if (_wmt_Codice == null)
				par = new SqlParameter("@wmt_Codice", DBNull.Value);
			else
				par = new SqlParameter("@wmt_Codice", _wmt_Codice);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (_FascicoliAutomaticiContabilizzazione == null)
				par = new SqlParameter("@FascicoliAutomaticiContabilizzazione", DBNull.Value);
			else
				par = new SqlParameter("@FascicoliAutomaticiContabilizzazione", _FascicoliAutomaticiContabilizzazione);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			if (_ArchiviazioneAutomaticaMassiva == null)
				par = new SqlParameter("@ArchiviazioneAutomaticaMassiva", DBNull.Value);
			else
				par = new SqlParameter("@ArchiviazioneAutomaticaMassiva", _ArchiviazioneAutomaticaMassiva);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);

		}

        /// <summary>
        /// Builds an INSERT of all fifteen columns without executing it. Verifica runs first, so an
        /// over-long string throws before any command exists. GetSaveCommand returns this command
        /// for new objects, which lets it join a TnetSqlCommandCollection with other commands.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
	        Verifica();
	        //Genero il command
	        SqlCommand command = new SqlCommand();
	        //Aggiungo i parametri
	        AddParameters(command);
	        //Ggenero la query
	        command.CommandText = "INSERT INTO BUS_LinkOggettiCategorie" +
	                              "(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, " +
	                              "ArchiviazioneConBarcode, Registro, FiltroWhere, wmt_Codice, FascicoliAutomaticiContabilizzazione, ArchiviazioneAutomaticaMassiva) VALUES " +
	                              "(@AziendaBusiness, @CodOggetto, @ProgressivoTipo, @CodCategoria, @TipologiaOggetto, @ArchiviazioneAutomatica, @Serie, @FascicoloAutomatico, @TabellaGestionale, " +
	                              "@ArchiviazioneConBarcode, @Registro, @FiltroWhere, @wmt_Codice, @FascicoliAutomaticiContabilizzazione, @ArchiviazioneAutomaticaMassiva)";

	        return command;
        }

        /// <summary>
        /// Executes the insert immediately and returns what TnetSql.ExecuteNonQuery returns. IsNew
        /// is left as it was.
        /// </summary>
        public int Insert()
        {
	        //eseguo la query
	        return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }


        /// <summary>
        /// Writes the eight non-key columns and finds the row by the current values of all seven
        /// key fields, so this command cannot change a key; Update(objOriginale), UpdateSerie,
        /// UpdateRegistro and UpdateCategoria exist for that. A key field held as null is sent as
        /// DBNull, and under the default ANSI_NULLS setting an equality with NULL matches no row.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
	        Verifica();
	        //Genero il command
	        SqlCommand command = new SqlCommand();
	        //Aggiungo i parametri
	        AddParameters(command);
	        //Generl la query
	        command.CommandText = "UPDATE BUS_LinkOggettiCategorie SET " +
	                              "TipologiaOggetto = @TipologiaOggetto, " +
	                              "ArchiviazioneAutomatica = @ArchiviazioneAutomatica, " +
	                              "FascicoloAutomatico = @FascicoloAutomatico, " +
	                              "TabellaGestionale = @TabellaGestionale, " +
	                              "ArchiviazioneConBarcode = @ArchiviazioneConBarcode, " +
	                              "wmt_Codice = @wmt_Codice, " +
	                              "FascicoliAutomaticiContabilizzazione = @FascicoliAutomaticiContabilizzazione, " +
	                              "ArchiviazioneAutomaticaMassiva = @ArchiviazioneAutomaticaMassiva " +
	                              "WHERE AziendaBusiness = @AziendaBusiness AND " +
	                              "CodOggetto = @CodOggetto AND " +
	                              "ProgressivoTipo = @ProgressivoTipo AND " +
	                              "CodCategoria = @CodCategoria AND  " +
	                              "Serie = @Serie AND " +
	                              "Registro = @Registro AND " +
	                              "FiltroWhere = @FiltroWhere "; //Non faccio l'aggiornamento per non rompere tutte le serie****

	        return command;
        }

        /// <summary>
        /// Executes GetUpdateCommand immediately and returns the value from
        /// TnetSql.ExecuteNonQuery.
        /// </summary>
        public int Update()
        {
	        //eseguo la query
	        return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        #endregion

        /// <summary>
        /// Changes part of the key in place. The row is found by this object's AziendaBusiness,
        /// CodOggetto and CodCategoria plus objOriginale's ProgressivoTipo, Serie, Registro and
        /// FiltroWhere, and those four columns are then set to this object's values along with the
        /// data columns. AziendaBusiness, CodOggetto and CodCategoria cannot move here and must
        /// equal the original's. Example: original Serie "A" and this Serie "B" give WHERE Serie =
        /// 'A' and SET Serie = 'B'. No field-mapping row is touched.
        /// </summary>
        public int Update(BUS_LinkOggettiCategorie objOriginale)
        {
	        // Verifica checks only this object's values. objOriginale supplies its four key values
	        // and is not checked.
	        Verifica();

	        //Genero il command
	        SqlCommand command = new SqlCommand();

	        //Aggiungo i parametri
	        AddParameters(command);

	        //Generl la query
	        command.CommandText = " UPDATE BUS_LinkOggettiCategorie " +
	                              " SET " +
	                              "  TipologiaOggetto = @TipologiaOggetto," +
	                              "  ArchiviazioneAutomatica = @ArchiviazioneAutomatica," +
	                              "  FascicoloAutomatico = @FascicoloAutomatico," +
	                              "  TabellaGestionale = @TabellaGestionale," +
	                              "  ArchiviazioneConBarcode = @ArchiviazioneConBarcode," +
	                              "  ProgressivoTipo = @ProgressivoTipo," +
	                              "  wmt_Codice = @wmt_Codice," +
	                              "Serie = @Serie ," +
	                              "Registro = @Registro ," +
	                              "FiltroWhere = @FiltroWhere," +
	                              " FascicoliAutomaticiContabilizzazione=@FascicoliAutomaticiContabilizzazione," +
	                              "ArchiviazioneAutomaticaMassiva=@ArchiviazioneAutomaticaMassiva" +
	                              " Where " +
	                              " AziendaBusiness = @AziendaBusiness " +
	                              " AND CodOggetto = @CodOggetto " +
	                              " AND ProgressivoTipo = @OriginaleProgressivoTipo" //per partizionare devo modificare anche la proprieta' di origine della chiave
	                              +
	                              " AND CodCategoria = @CodCategoria " +
	                              " AND Serie = @OriginaleSerie" +
	                              " AND Registro = @OriginaleRegistro" +
	                              " AND FiltroWhere = @OriginaleFiltroWhere";

	        //Aggiungo i parametri della chiave originale e non i parametri della chiave corrente
	        SqlParameter par;
	        // The @Originale parameters use the same types as their current-value counterparts:
	        // Int for ProgressivoTipo, VarChar for Serie and Registro, and NVarChar for
	        // FiltroWhere.
	        if (objOriginale.ProgressivoTipo == null)
		        par = new SqlParameter("@OriginaleProgressivoTipo", DBNull.Value);
	        else
		        par = new SqlParameter("@OriginaleProgressivoTipo", objOriginale.ProgressivoTipo);
	        par.SqlDbType = SqlDbType.Int;
	        command.Parameters.Add(par);

	        if (objOriginale.Serie == null)
		        par = new SqlParameter("@OriginaleSerie", DBNull.Value);
	        else
		        par = new SqlParameter("@OriginaleSerie", objOriginale.Serie);
	        par.SqlDbType = SqlDbType.VarChar;
	        command.Parameters.Add(par);

	        if (objOriginale.Registro == null)
		        par = new SqlParameter("@OriginaleRegistro", DBNull.Value);
	        else
		        par = new SqlParameter("@OriginaleRegistro", objOriginale.Registro);
	        par.SqlDbType = SqlDbType.VarChar;
	        command.Parameters.Add(par);

	        if (objOriginale.FiltroWhere == null)
		        par = new SqlParameter("@OriginaleFiltroWhere", DBNull.Value);
	        else
		        par = new SqlParameter("@OriginaleFiltroWhere", objOriginale.FiltroWhere);
	        par.SqlDbType = SqlDbType.NVarChar;
	        command.Parameters.Add(par);

	        //eseguo la query e restituisco il numero di righe modificate (dovrebbe essere 1)
	        return TnetSql.ExecuteNonQuery(command);
        }

        /// <summary>
        /// Moves the row from series _SerieOld to the current Serie, matching the other six key
        /// columns on their current values, and rewrites only the four data columns listed with it.
        /// wmt_Codice, FascicoliAutomaticiContabilizzazione and ArchiviazioneAutomaticaMassiva are
        /// left as stored. Example: _SerieOld "A" with Serie "B" matches Serie = 'A' and writes
        /// 'B'.
        /// </summary>
        public SqlCommand GetUpdateSerieCommand(string _SerieOld)
        {
	        Verifica();
	        //Genero il command
	        SqlCommand command = new SqlCommand();
	        //Aggiungo i parametri
	        AddParametersSerie(command, _SerieOld);
	        //Generl la query
	        command.CommandText = "UPDATE BUS_LinkOggettiCategorie SET " +
	                              "TipologiaOggetto = @TipologiaOggetto, " +
	                              "ArchiviazioneAutomatica = @ArchiviazioneAutomatica, " +
	                              "FascicoloAutomatico = @FascicoloAutomatico," +
	                              "TabellaGestionale = @TabellaGestionale," +
	                              "Serie = @Serie,"+
	                              "ArchiviazioneConBarcode = @ArchiviazioneConBarcode " +
	                              "WHERE AziendaBusiness = @AziendaBusiness AND " +
	                              "CodOggetto = @CodOggetto AND " +
	                              "ProgressivoTipo = @ProgressivoTipo AND " +
	                              "CodCategoria = @CodCategoria AND " +
	                              "Serie = @SerieOld AND"+
	                              " Registro = @Registro AND" +
	                              " FiltroWhere = @FiltroWhere";

	        return command;
        }

        /// <summary>
        /// Moves this link to a new series together with its field mapping. The link command, plus
        /// a second command from the mapping when one exists under the old series, goes into one
        /// TnetSqlCommandCollection handed to TnetSql.ExecuteTransaction. Set Serie to the new
        /// value before calling and pass the previous value as _SerieOld. Returns 0 when the batch
        /// has been executed and -1 on any exception, which is swallowed, so callers see no
        /// message.
        /// </summary>
        public int UpdateSerie(string _SerieOld)
        {
	        try
	        {
		        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

		        SqlCommand com = GetUpdateSerieCommand(_SerieOld);

		        // Mappings are looked up under _SerieOld because the batch has not run yet. Only
		        // the first one found is given the new Serie and turned into a command.
		        BUS_Link_CampiOggetto_CampiCategoria_Collection collLinkAppoggioCampiOggetti =
			        BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(_AziendaBusiness, _CodOggetto, _CodCategoria,
				        _ProgressivoTipo, _Registro, _SerieOld);

		        coll.AddCommand(com);

		        if (collLinkAppoggioCampiOggetti != null && collLinkAppoggioCampiOggetti.Count > 0)
		        {
			        //Setto i nuovi valori per la serie e la chiave
			        collLinkAppoggioCampiOggetti[0].Serie = _Serie;

			        SqlCommand com2 = collLinkAppoggioCampiOggetti[0].GetUpdateSerieCampiCommand(_SerieOld);

			        coll.AddCommand(com2);
		        }

		        // The link update is added first and the mapping command second, and both go to
		        // ExecuteTransaction in a single call.
		        TnetSql.ExecuteTransaction(coll);
		        return 0;
	        }
	        catch
	        {
		        // Every failure ends here as -1, including a Verifica length error thrown from
		        // GetUpdateSerieCommand inside the try.
		        return -1;
	        }
        }

        private void AddParametersSerie(SqlCommand cmd, string _SerieOld)
        {
	        AddParameters(cmd);
	        // parametro di comodo
	        SqlParameter par;
	        if (_SerieOld == null)
		        par = new SqlParameter("@SerieOld", DBNull.Value);
	        else
		        par = new SqlParameter("@SerieOld", _SerieOld);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);
        }

        public SqlCommand GetUpdateRegistroCommand(string _RegistroOld)
        {
	        Verifica();
	        //Genero il command
	        SqlCommand command = new SqlCommand();
	        //Aggiungo i parametri
	        AddParametersRegistro(command, _RegistroOld);
	        //Generl la query
	        command.CommandText = "UPDATE BUS_LinkOggettiCategorie SET " +
	                              "TipologiaOggetto = @TipologiaOggetto, " +
	                              "ArchiviazioneAutomatica = @ArchiviazioneAutomatica, " +
	                              "FascicoloAutomatico = @FascicoloAutomatico," +
	                              "TabellaGestionale = @TabellaGestionale," +
	                              "Registro= @Registro," +
	                              "ArchiviazioneConBarcode = @ArchiviazioneConBarcode " +
	                              "WHERE AziendaBusiness = @AziendaBusiness AND " +
	                              "CodOggetto = @CodOggetto AND " +
	                              "ProgressivoTipo = @ProgressivoTipo AND " +
	                              "CodCategoria = @CodCategoria AND " +
	                              "Serie = @Serie AND " +
	                              "Registro = @RegistroOld AND " +
	                              "FiltroWhere = @FiltroWhere ";
	        return command;
        }

        /// <summary>
        /// Mirrors UpdateSerie for the register. The mapping is looked up under _RegistroOld, its
        /// first entry gets the new Registro and contributes GetUpdateRegistroCampiCommand, and
        /// both commands go to one ExecuteTransaction call. Returns 0 on success and -1 on any
        /// swallowed exception.
        /// </summary>
        public int UpdateRegistro(string _RegistroOld)
        {
	        try
	        {
		        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

		        SqlCommand com = GetUpdateRegistroCommand(_RegistroOld);

		        BUS_Link_CampiOggetto_CampiCategoria_Collection collLinkAppoggioCampiOggetti =
			        BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(_AziendaBusiness, _CodOggetto, _CodCategoria,
				        _ProgressivoTipo, _RegistroOld, _Serie);

		        coll.AddCommand(com);

		        if (collLinkAppoggioCampiOggetti != null && collLinkAppoggioCampiOggetti.Count > 0)
		        {
			        //Setto i nuovi valori per la serie e la chiave
			        collLinkAppoggioCampiOggetti[0].Registro = _Registro;

			        SqlCommand com2 = collLinkAppoggioCampiOggetti[0].GetUpdateRegistroCampiCommand(_RegistroOld);

			        coll.AddCommand(com2);
		        }

		        TnetSql.ExecuteTransaction(coll);
		        return 0;
	        }
	        catch
	        {
		        // A Verifica length error or any database error becomes -1 here.
		        return -1;
	        }
        }

        private void AddParametersRegistro(SqlCommand cmd, string _RegistroOld)
        {
	        AddParameters(cmd);
	        // parametro di comodo
	        SqlParameter par;
	        if (_RegistroOld == null)
		        par = new SqlParameter("@RegistroOld", DBNull.Value);
	        else
		        par = new SqlParameter("@RegistroOld", _RegistroOld);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);
        }

        /// <summary>
        /// Moves the row from category _CategoriaOld to the current CodCategoria, matching the
        /// remaining key columns on their current values. The old category is passed as text
        /// through AddParametersCategoria: for example, 7 becomes the VarChar value "7" compared
        /// against CodCategoria.
        /// </summary>
        public SqlCommand GetUpdateCategoriaCommand(int _CategoriaOld)
        {
	        Verifica();
	        //Genero il command
	        SqlCommand command = new SqlCommand();
	        //Aggiungo i parametri
	        AddParametersCategoria(command, _CategoriaOld.ToString());
	        //Generl la query
	        command.CommandText = "UPDATE BUS_LinkOggettiCategorie SET " +
	                              "TipologiaOggetto = @TipologiaOggetto, " +
	                              "ArchiviazioneAutomatica = @ArchiviazioneAutomatica, " +
	                              "FascicoloAutomatico = @FascicoloAutomatico," +
	                              "TabellaGestionale = @TabellaGestionale," +
	                              "Registro= @Registro," +
	                              "CodCategoria = @CodCategoria," +
	                              "ArchiviazioneConBarcode = @ArchiviazioneConBarcode " +
	                              "WHERE AziendaBusiness = @AziendaBusiness AND " +
	                              "CodOggetto = @CodOggetto AND " +
	                              "ProgressivoTipo = @ProgressivoTipo AND " +
	                              "CodCategoria = @CategoriaOld AND " +
	                              "Serie = @Serie AND " +
	                              "Registro = @Registro AND " +
	                              "FiltroWhere = @FiltroWhere "; // Non faccio l'aggiornamento per non rompere tutte le serie****

	        return command;
        }

        /// <summary>
        /// Moves the link to the current CodCategoria. Mappings are found under _CategoriaOld; when
        /// any exist, the first one is given the new category and contributes its
        /// GetDeleteCategoriaCampiCommand to the same batch as the link update. Returns 0 when
        /// ExecuteTransaction completes and -1 on any swallowed exception.
        /// </summary>
        public int UpdateCategoria(int _CategoriaOld)
        {
	        try
	        {
		        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

		        SqlCommand com = GetUpdateCategoriaCommand(_CategoriaOld);

		        BUS_Link_CampiOggetto_CampiCategoria_Collection collLinkAppoggioCampiOggetti =
			        BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(_AziendaBusiness, _CodOggetto, _CategoriaOld,
				        _ProgressivoTipo, _Registro, _Serie);

		        coll.AddCommand(com);

		        if (collLinkAppoggioCampiOggetti != null && collLinkAppoggioCampiOggetti.Count > 0)
		        {
			        //Setto i nuovi valori per la serie e la chiave
			        collLinkAppoggioCampiOggetti[0].CodCategoria = _CodCategoria;

			        SqlCommand com2 = collLinkAppoggioCampiOggetti[0].GetDeleteCategoriaCampiCommand();

			        coll.AddCommand(com2);
		        }

		        TnetSql.ExecuteTransaction(coll);
		        return 0;
	        }
	        catch
	        {
		        return -1;
	        }
        }

        private void AddParametersCategoria(SqlCommand cmd, string _CategoriaOld)
        {
	        AddParameters(cmd);
	        // parametro di comodo
	        SqlParameter par;
	        if (_CategoriaOld == null)
		        par = new SqlParameter("@CategoriaOld", DBNull.Value);
	        else
		        par = new SqlParameter("@CategoriaOld", _CategoriaOld);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);
        }

        /// <summary>
        /// Picks one link for a company, object and category. Among all matches it prefers a row
        /// whose ArchiviazioneAutomatica is exactly "S" (case-sensitive, as found by Find), and
        /// otherwise returns the first match. Returns null when nothing matches. Example: matches
        /// flagged "N" and then "S" return the "S" row.
        /// </summary>
        public static BUS_LinkOggettiCategorie GetTipoOggetto(object par_AziendaBusiness, object par_CodOggetto,
	        object par_CodCategoria)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);
	        est.AddWhereUguale("CodCategoria", par_CodCategoria);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
	        {
		        BUS_LinkOggettiCategorie ogg = collBUS_LinkOggettiCategorie.Find(x => x.ArchiviazioneAutomatica == "S");
                //se ho trovato un oggetto per l'archiviazione automatica lo restituisco
		        if (ogg != null)
			        return ogg;
				
		        return collBUS_LinkOggettiCategorie[0];
	        }
            else
	            return null;
        }


        /// <summary>
        /// Restituisce l'oggetto Gestionale BUS_LinkOggettiCategorie in funzione del documento di Ripresa da Infra Fatture
        /// </summary>
        /// <param name="par_AziendaBusiness"></param>
        /// <param name="par_CodOggetto"></param>
        /// <param name="par_CodCategoria"></param>
        /// <param name="IdDocumento"> Id fattura in FTR_FatturePassive</param>
        /// <param name="idKeyBusDocSalvataggio">ID chiave in BUS_SalvataggioDoc</param>
        /// <returns></returns>
        public static BUS_LinkOggettiCategorie GetTipoOggettoBF(object par_AziendaBusiness, object par_CodOggetto,
	        object par_CodCategoria, int IdDocumento, out int idKeyBusDocSalvataggio)
        {
	        // idKeyBusDocSalvataggio stays -1 unless the link is resolved through the
	        // saved-document row, in which case it receives that row's ID. Resolution narrows step
	        // by step: first by company, object and category; then by the document type read from
	        // the management table; then by that type plus its series; then by that type with
	        // series "*". Every branch that does not end with exactly one link returns null.
	        idKeyBusDocSalvataggio = -1;
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);
	        est.AddWhereUguale("CodCategoria", par_CodCategoria);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
	        {
		        // A single candidate is returned at once without reading the document, so
		        // idKeyBusDocSalvataggio stays -1 in that case.
		        if (collBUS_LinkOggettiCategorie.Count == 1)
			        return collBUS_LinkOggettiCategorie[0];

		        // With several candidates the object definition decides. Unless CampoTipoDoc,
		        // TabellaGestionale and CampiSalvataggioDoc are all non-empty, the document type
		        // cannot be read and the method returns null.
		        BUS_Oggetti ogg = BUS_Oggetti.GetByPk(par_CodOggetto);

		        if (ogg != null && !String.IsNullOrEmpty(ogg.CampoTipoDoc) &&
		            !String.IsNullOrEmpty(ogg.TabellaGestionale) && !String.IsNullOrEmpty(ogg.CampiSalvataggioDoc))
		        {
			        //estraggo la testata
			        string sqlQueryTestaSalvataggio = " FROM [BUS_SalvataggioDoc] " +
			                                          "  where [CodiceCategoria]=" + par_CodCategoria.ToString() +
			                                          " and [ChiaveRecordCategoria]=" + IdDocumento;
			        // The query on BUS_SalvataggioDoc is built in two halves: the select list
			        // starts with [ID], and the FROM/WHERE part already filters on category and
			        // IdDocumento, both concatenated as text. Each name in CampiSalvataggioDoc
			        // except codditt and id (compared trimmed and lower-case) is added to the
			        // select list and required to be non-null. Example: "CodDitt,Anno,Numero" with
			        // category 5 and document 42 gives Select [ID] , Anno , Numero FROM
			        // [BUS_SalvataggioDoc] where [CodiceCategoria]=5 and
			        // [ChiaveRecordCategoria]=42 And Anno is not null And Numero is not null.
			        string selectTestaSalvataggio = "Select [ID]";
			        string[] fieldsTestaSalvataggio = ogg.CampiSalvataggioDoc.Split(',');
			        foreach (string fieldCaricamento in fieldsTestaSalvataggio)
			        {
				        if (fieldCaricamento.Trim().ToLower() != "codditt" && fieldCaricamento.Trim().ToLower() != "id")
				        {
					        selectTestaSalvataggio += " , ";
					        selectTestaSalvataggio += fieldCaricamento;
					        sqlQueryTestaSalvataggio = sqlQueryTestaSalvataggio + " And " + fieldCaricamento +
					                                   " is not null ";
				        }
			        }

			        sqlQueryTestaSalvataggio = selectTestaSalvataggio + sqlQueryTestaSalvataggio;

			        // The first attempt adds Principale='S'. When it yields no row, the query is
			        // rerun without that condition; otherwise the principal query text is kept, so
			        // the schema read below describes the query that produced ret.
			        string newSelectPrincipal = sqlQueryTestaSalvataggio +
			                                    " And Principale='S'  ";

			        // recupero la chiave della testata del doc Salvato nel Bustesapp
			        System.Data.DataTable ret = TnetSql.ExecuteReader(newSelectPrincipal);

			        //Se non ho la chiave principale, quindi la testata è senza un record di configurazione, prendo la prima chiave disponibile
			        if (ret == null ||
			            ret.Rows.Count == 0)
			        {
				        ret = TnetSql.ExecuteReader(sqlQueryTestaSalvataggio);
			        }
			        else // se ho la chiave principale vado di principale
			        {
				        sqlQueryTestaSalvataggio = newSelectPrincipal;
			        }

			        // GetSchemaTable supplies, for each column of the chosen query, the
			        // ProviderType used below to type each parameter.
			        System.Data.DataTable schemaTableSel = TnetSql.GetSchemaTable(sqlQueryTestaSalvataggio);

			        // Con chiave utilizzo il parametro per poter poi compilare la query di estrazione dei vari campi del gestionale
			        if (ret != null &&
			            ret.Rows.Count == 1)
			        {
				        // Only a single saved-document row is usable; with none or several, the
				        // method falls through to null. The row's non-ID columns become an
				        // equality filter on the management table, each value passed as the row's
				        // string form. Example: columns Anno and Numero give WHERE Anno = @Anno
				        // AND Numero = @Numero.
				        System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
				        string where = "";
				        bool first = true;
				        foreach (System.Data.DataColumn col in ret.Columns)
				        {
					        // ID is left out of the filter and is instead returned through
					        // idKeyBusDocSalvataggio once a link is found.
					        if (col.ColumnName.Trim().ToLower() != "id")
					        {
						        if (!first)
							        where = where + " AND ";
						        else
						        {
							        where = where + " WHERE ";
							        first = false;
						        }

						        where = where + col.ColumnName + " = @" + col.ColumnName;
						        string dato = ret.Rows[0][col.ColumnName].ToString();
						        SqlParameter parInterno = new SqlParameter("@" + col.ColumnName, dato);
						        // A parameter is added only when a schema row with the same
						        // ColumnName exists. It takes that row's ProviderType as its
						        // SqlDbType, so the string value is sent with the saved column's
						        // own type.
						        foreach (DataRow rig in schemaTableSel.Rows) //cerco il tipo campo corrispondente in busTestAPP
						        {
							        if (rig["ColumnName"].ToString() == col.ColumnName.ToString())
							        {
								        // ProviderType holds the SqlDbType value as a boxed int,
								        // hence the double cast.
								        SqlDbType pType = (SqlDbType) (int) rig["ProviderType"];
								        parInterno.SqlDbType = pType;
								        cmd.Parameters.Add(parInterno);
								        break;
							        }
						        }
					        }
				        }

				        // The document type column is selected first. When AmmetteSerie is "S" in
				        // either case and CampoSerie is set, the series column is selected second;
				        // the code below reads them as column 0 and column 1.
				        string selectTipoDoc = ogg.CampoTipoDoc;
				        if (ogg.AmmetteSerie.ToUpper() == "S" && !String.IsNullOrEmpty(ogg.CampoSerie))
					        selectTipoDoc = selectTipoDoc + "," + ogg.CampoSerie;

				        // where is appended directly. It starts with WHERE when the row had any
				        // non-ID column, and is empty otherwise, in which case every row of the
				        // table is selected and only the first is used.
				        string sqlQuery = " Select " + selectTipoDoc + " FROM " + ogg.TabellaGestionale + where;
				        cmd.CommandText = sqlQuery;

				        // ExecuteReaderBus receives the company code as text along with the
				        // command, and only the first returned row is used.
				        System.Data.DataTable dtVal = TnetSql.ExecuteReaderBus(cmd, par_AziendaBusiness.ToString());
				        if (dtVal != null &&
				            dtVal.Rows.Count > 0)
				        {
					        //tengo conto del campo Serie e del campo Tipologia
					        BUS_LinkOggettiCategorie_Query oq2 = new BUS_LinkOggettiCategorie_Query();
					        // The candidates are narrowed by TipologiaOggetto equal to the
					        // document type read from column 0.
					        oq2.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
					        oq2.AddWhereUguale("CodOggetto", par_CodOggetto);
					        oq2.AddWhereUguale("CodCategoria", par_CodCategoria);
					        oq2.AddWhereUguale("TipologiaOggetto", dtVal.Rows[0][0].ToString());

					        collBUS_LinkOggettiCategorie = oq2.GetCollection();
					        if (collBUS_LinkOggettiCategorie.Count > 0)
					        {
						        if (collBUS_LinkOggettiCategorie.Count == 1)
						        {
							        // The ID comes from ret's [ID] column. DataTable lookup by
							        // name falls back to a case-insensitive match, so "id" finds
							        // it.
							        idKeyBusDocSalvataggio = Convert.ToInt32(ret.Rows[0]["id"].ToString());
							        return collBUS_LinkOggettiCategorie[0];
						        }
						        else
						        {
							        //caso del tipo con serie definita e salto registrazione
							        if (ogg.AmmetteSerie.ToUpper() == "S" && !String.IsNullOrEmpty(ogg.CampoSerie))
							        {
								        // Several links share the type. When the object supports
								        // series, an exact Serie match on column 1 is tried first;
								        // if that does not give exactly one link, links whose
								        // Serie is "*" are tried next. Without series support, or
								        // when neither step finds exactly one link, the result is
								        // null.
								        BUS_LinkOggettiCategorie_Query oq3 = new BUS_LinkOggettiCategorie_Query();
								        oq3.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
								        oq3.AddWhereUguale("CodOggetto", par_CodOggetto);
								        oq3.AddWhereUguale("CodCategoria", par_CodCategoria);
								        oq3.AddWhereUguale("TipologiaOggetto", dtVal.Rows[0][0].ToString());
								        oq3.AddWhereUguale("Serie", dtVal.Rows[0][1].ToString());
								        collBUS_LinkOggettiCategorie = oq3.GetCollection();
								        if (collBUS_LinkOggettiCategorie.Count == 1)
								        {
									        idKeyBusDocSalvataggio = Convert.ToInt32(ret.Rows[0]["id"].ToString());
									        return collBUS_LinkOggettiCategorie[0];
								        }
								        else
								        {
									        BUS_LinkOggettiCategorie_Query oq4 = new BUS_LinkOggettiCategorie_Query();
									        oq4.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
									        oq4.AddWhereUguale("CodOggetto", par_CodOggetto);
									        oq4.AddWhereUguale("CodCategoria", par_CodCategoria);
									        oq4.AddWhereUguale("TipologiaOggetto", dtVal.Rows[0][0].ToString());
									        // The "*" series is searched only after the exact
									        // series fails to give exactly one link, so a specific
									        // series takes precedence over the "*" row.
									        oq4.AddWhereUguale("Serie", "*");
									        collBUS_LinkOggettiCategorie = oq4.GetCollection();
									        if (collBUS_LinkOggettiCategorie.Count == 1)
									        {
										        idKeyBusDocSalvataggio = Convert.ToInt32(ret.Rows[0]["id"].ToString());
										        return collBUS_LinkOggettiCategorie[0];
									        }
								        }
							        }
						        }
					        }
				        }
			        }
		        }
	        }

	        // Reached whenever no step produced exactly one link; idKeyBusDocSalvataggio is then
	        // still -1.
	        return null;
        }

        /// <summary>
        /// Restituisce la lista di oggetti(documenti) collegati a una categoria
        /// </summary>
        /// <param name="par_AziendaBusiness">filtra sull'azienda</param>
        /// <param name="par_CodCategoria"></param>        
        /// <returns>Restituisce la lista di oggetti(documenti) collegati a una categoria</returns>
        public static List<string> GetOggettiByCodCategoria(string par_AziendaBusiness, int par_CodCategoria)
        {
	        // Returns the distinct CodOggetto values linked to the category, filtered by company
	        // only when par_AziendaBusiness is not empty. Returns an empty list, not null, when
	        // nothing matches.
	        List<string> listOggetti = new List<string>();
	        
	        //Query d'estrazione di tutte le righe
	        TnetSqlCommandCollection tnetSqlCommandColl = new TnetSqlCommandCollection();

	        // DISTINCT collapses an object linked to the category under several types, series or
	        // registers into a single entry.
	        string selectCodOgg = String.Concat(" SELECT DISTINCT CodOggetto ",
		        " from  BUS_LinkOggettiCategorie  ",
		        " WHERE  CodCategoria = ", par_CodCategoria);

	        // The company value is inlined with single quotes doubled, so A'B becomes 'A''B'; the
	        // integer category is inlined as its digits.
	        if (!String.IsNullOrEmpty(par_AziendaBusiness))
		        selectCodOgg = selectCodOgg + "    AND  AziendaBusiness = '" + par_AziendaBusiness.Replace("'", "''") + "'";

	        SqlCommand cmdcodOggetto = new SqlCommand(selectCodOgg);

	        tnetSqlCommandColl.AddCommand(cmdcodOggetto);
	        DataTable dtCods = TnetSql.ExecuteReader(selectCodOgg);
	        // Field<string> maps a NULL CodOggetto to a null entry in the list.
	        if (dtCods != null && dtCods.Rows.Count > 0)
		        listOggetti = dtCods.AsEnumerable().Select(r => r.Field<string>("CodOggetto")).ToList();
	        return listOggetti;
        }

        /// <summary>
        /// Filters on seven columns and returns null, not an empty collection, when nothing
        /// matches, so callers must check for null before using Count. The other GetAllCollection
        /// overloads, GetAllCollectionByCodOggetto and the GetBy methods below follow the same
        /// null-on-empty rule.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness,
	        object par_CodOggetto, object par_CodCategoria,
	        object par_TipologiaOggetto, object par_Serie, object par_Registro, object par_FiltroWhere)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);
	        est.AddWhereUguale("CodCategoria", par_CodCategoria);
	        est.AddWhereUguale("TipologiaOggetto", par_TipologiaOggetto);
	        est.AddWhereUguale("Serie", par_Serie);
	        est.AddWhereUguale("Registro", par_Registro);
	        est.AddWhereUguale("FiltroWhere", par_FiltroWhere);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// Filters by company and object only, with the same null-on-empty rule.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness,
	        object par_CodOggetto)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }


        /// <summary>
        /// All links of one company, or null when there are none.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollection(object par_AziendaBusiness)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// All links of one object across every company, or null when there are none.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetAllCollectionByCodOggetto(object par_CodOggetto)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// Filters by company, object, type, series and register, ignoring category; null when
        /// empty.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetBy(object par_azienda, object par_oggetto,
	        object par_tipologiaOggetto,
	        object par_serie, object par_registro)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_azienda);
	        est.AddWhereUguale("CodOggetto", par_oggetto);
	        est.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);
	        est.AddWhereUguale("Serie", par_serie);
	        est.AddWhereUguale("Registro", par_registro);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        public static bool GetChekVerificaWhereFascicoloAutomatico(Dictionary<string, string> ListCampiValoreChiave,
	        string tabellaGestionale, string FiltroWhere, string AziendaBusiness)
        {
	        SqlCommand cmd = new SqlCommand();

	        // tabella gestionale
	        string sqlQueryFrom = " From [" + tabellaGestionale + "] ";
	        string sqlQueryWher = "";

	        //date dal fascicolo
	        if (FiltroWhere.Trim() != String.Empty)
	        {
		        // FiltroWhere is wrapped in parentheses so that any OR inside it stays grouped
		        // ahead of the AND key conditions.
		        sqlQueryWher = " Where (" + FiltroWhere + ")";
	        }

	        // CAMPI CHIAVE FASCICOLO AUTOMATICO
	        if (ListCampiValoreChiave != null)
	        {
		        // With no FiltroWhere, Where 1=1 gives the AND clauses below something to attach
		        // to. Without a dictionary and without FiltroWhere, no WHERE is added at all and
		        // any row counts.
		        if (sqlQueryWher == "")
		        {
			        sqlQueryWher = sqlQueryWher + " Where 1=1 ";
		        }

		        foreach (var item in ListCampiValoreChiave)
		        {
			        // Columns that GetSysColumnsType does not report for this company and table
			        // come back null and are skipped, so they do not narrow the result.
			        filtro filt = filtro.GetSysColumnsType(AziendaBusiness, tabellaGestionale, item.Key);

			        if (filt != null)
			        {
				        sqlQueryWher = sqlQueryWher + " AND " + item.Key + " = @" + item.Key;
				        SqlParameter par = new SqlParameter("@" + item.Key, item.Value);
				        // The parameter type is derived from the column description returned for
				        // that column, so the text value is sent with the column's own type.
				        par.SqlDbType = ClsUtilityCompareCampi.GetSqlDbType(filt.descrizione);
				        cmd.Parameters.Add(par);
			        }
		        }
	        }

	        string selectQuery = " select * " + sqlQueryFrom + sqlQueryWher;


	        cmd.CommandText = selectQuery;

	        // The query runs through ExecuteReaderBus for the given AziendaBusiness; the only
	        // result is whether any row came back.
	        DataTable dtVal = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
	        return dtVal.Rows.Count > 0;
        }

        // dato un oggetto torna la configurazione della collegamento delle categorie
        public static bool GetFascicoloAutomatico(object par_aziendaBusiness, object par_CodOggetto,
	        object par_tipologiaOggetto, object par_serie, object par_registro, out BUS_LinkOggettiCategorie_Collection collLinkOggetti)
        {
	        // Fills collLinkOggetti with the links matching company, object, type, series and
	        // register, and returns true when at least one exists. Otherwise the out value is
	        // reset to null and false is returned, so callers never receive an empty collection.
	        collLinkOggetti = null;
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_aziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);
	        est.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);

	        est.AddWhereUguale("Serie", par_serie);
	        est.AddWhereUguale("Registro", par_registro);

	        // aggiungo anche la serie per la serie a parte il legagme vuoto alla serie quando ne ho  tanti

	        collLinkOggetti = est.GetCollection();
	        if (collLinkOggetti.Count > 0) // se ne torne  almeno uno abilito il fascicolo automatico
		        return true;
	        collLinkOggetti = null;
	        return false;
        }

        /// <summary>
        /// Filters by company, object, series and register across all categories and types; null
        /// when empty.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto,
	        object par_Serie, object par_Registro)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
	        est.AddWhereUguale("CodOggetto", par_CodOggetto);
	        est.AddWhereUguale("Serie", par_Serie);
	        est.AddWhereUguale("Registro", par_Registro);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// Matches company, object, type, category, series, register and filter; null when empty.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetByTipo(object par_azienda, object par_oggetto,
	        object par_TipologiaOggetto, object par_codCategoria,
	        object par_serie, object par_registro, object par_FiltroWhere)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_azienda);
	        est.AddWhereUguale("CodOggetto", par_oggetto);
	        est.AddWhereUguale("TipologiaOggetto", par_TipologiaOggetto);
	        est.AddWhereUguale("CodCategoria", par_codCategoria);
	        est.AddWhereUguale("Serie", par_serie);
	        est.AddWhereUguale("Registro", par_registro);
	        est.AddWhereUguale("FiltroWhere", par_FiltroWhere);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// Like GetByTipo but filters on ProgressivoTipo instead of TipologiaOggetto, which gives
        /// the same seven filters as GetByPk, returned as a whole collection.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetByProg(object par_azienda, object par_oggetto,
	        object par_ProgressivoTipo, object par_codCategoria,
	        object par_serie, object par_registro, object par_filtroWhere)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_azienda);
	        est.AddWhereUguale("CodOggetto", par_oggetto);
	        est.AddWhereUguale("ProgressivoTipo", par_ProgressivoTipo);
	        est.AddWhereUguale("CodCategoria", par_codCategoria);
	        est.AddWhereUguale("Serie", par_serie);
	        est.AddWhereUguale("Registro", par_registro);
	        est.AddWhereUguale("FiltroWhere", par_filtroWhere);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }


        /// <summary>
        /// Finds links with the same company, object, type, series and register but a category
        /// different from par_codCategoria, through AddWhereDiverso; null when empty.
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_azienda, object par_oggetto,
	        object par_tipologiaOggetto, object par_codCategoria,
	        object par_serie, object par_registro)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_azienda);
	        est.AddWhereUguale("CodOggetto", par_oggetto);
	        est.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);
	        est.AddWhereDiverso("CodCategoria", par_codCategoria);
	        est.AddWhereUguale("Serie", par_serie);
	        est.AddWhereUguale("Registro", par_registro);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        /// <summary>
        /// Company and object only; the same filters as GetAllCollection(company, object).
        /// </summary>
        public static BUS_LinkOggettiCategorie_Collection GetByAziendaOggetto(object par_azienda, object par_oggetto)
        {
	        BUS_LinkOggettiCategorie_Query est = new BUS_LinkOggettiCategorie_Query();
	        est.AddWhereUguale("AziendaBusiness", par_azienda);
	        est.AddWhereUguale("CodOggetto", par_oggetto);

	        BUS_LinkOggettiCategorie_Collection collBUS_LinkOggettiCategorie = est.GetCollection();
	        if (collBUS_LinkOggettiCategorie.Count > 0)
		        return collBUS_LinkOggettiCategorie;
	        else
		        return null;
        }

        // parametri per le query di duplicazione tra aziende
        private static void AddParametersDuplica(SqlCommand cmd, string aziendaOrigine, string aziendaDestinazione, string codiceOggetto)
        {
	        // Every command gets all three parameters, even one whose SQL uses only some of them.
	        // A null argument is sent as an empty string rather than DBNull, so a null object code
	        // becomes ''.
	        SqlParameter par = new SqlParameter("@AziendaOrigine", aziendaOrigine ?? String.Empty);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);

	        par = new SqlParameter("@AziendaDestinazione", aziendaDestinazione ?? String.Empty);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);

	        par = new SqlParameter("@CodOggetto", codiceOggetto ?? String.Empty);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);
        }

        // duplica le associazioni di un oggetto da un'azienda a un'altra
        public static bool DuplicaAssociazioniOggettoAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, string codiceOggetto)
        {
	        // Replaces the destination company's links and field mappings for one object with
	        // copies of the origin's: delete mappings, delete links, copy links, copy mappings,
	        // all added to one TnetSqlCommandCollection. Mappings are removed before their links
	        // and added after them. Returns true once ExecuteTransaction completes, and false on
	        // any exception, whose message is discarded.
	        bool esito = true;
	        try
	        {
		        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

		        // If origin and destination are the same company and the batch runs in the order
		        // added, these deletes remove the very rows that the later inserts select from.
		        SqlCommand cmdDeleteCampi = new SqlCommand("DELETE BUS_Link_CampiOggetto_CampiCategoria  WHERE AziendaBusiness = @AziendaDestinazione AND CodOggetto = @CodOggetto");
		        AddParametersDuplica(cmdDeleteCampi, AziendaBusinessOrigine, AziendaBusinessDestinazione, codiceOggetto);
		        coll.AddCommand(cmdDeleteCampi);

		        SqlCommand cmdDeleteLink = new SqlCommand("DELETE FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaDestinazione AND CodOggetto = @CodOggetto");
		        AddParametersDuplica(cmdDeleteLink, AziendaBusinessOrigine, AziendaBusinessDestinazione, codiceOggetto);
		        coll.AddCommand(cmdDeleteLink);

		        // The INSERT ... SELECT copies every column except AziendaBusiness, which is
		        // replaced by @AziendaDestinazione, so ProgressivoTipo and the other key columns
		        // keep their origin values.
		        SqlCommand cmdInsertLink = new SqlCommand("INSERT INTO BUS_LinkOggettiCategorie " +
		                                                  "(AziendaBusiness,CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro, wmt_Codice, FiltroWhere,FascicoliAutomaticiContabilizzazione,ArchiviazioneAutomaticaMassiva) " +
		                                                  "SELECT @AziendaDestinazione,CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro, wmt_Codice, FiltroWhere,FascicoliAutomaticiContabilizzazione,ArchiviazioneAutomaticaMassiva " +
		                                                  "FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaOrigine AND CodOggetto = @CodOggetto");
		        AddParametersDuplica(cmdInsertLink, AziendaBusinessOrigine, AziendaBusinessDestinazione, codiceOggetto);
		        coll.AddCommand(cmdInsertLink);

		        // Mappings are copied with the same key columns plus CodiceCampoBed and
		        // NomeCampoBus; only AziendaBusiness changes.
		        SqlCommand cmdInsertCampi = new SqlCommand("INSERT INTO BUS_Link_CampiOggetto_CampiCategoria " +
		                                                   "(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro) " +
		                                                   "SELECT @AziendaDestinazione, CodOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro " +
		                                                   "FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaOrigine AND CodOggetto = @CodOggetto");
		        AddParametersDuplica(cmdInsertCampi, AziendaBusinessOrigine, AziendaBusinessDestinazione, codiceOggetto);
		        coll.AddCommand(cmdInsertCampi);

		        // ExecuteTransaction receives all four commands at once, and esito is set to true
		        // only after it returns without throwing.
		        TnetSql.ExecuteTransaction(coll);
		        esito = true;
	        }
	        catch (Exception)
	        {
		        esito = false;
	        }

	        return esito;
        }

        // duplica tutte le associazioni da un'azienda a un'altra
        public static bool DuplicaAssociazioneTraAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, out string errore)
        {
	        // Same four-step replace as DuplicaAssociazioniOggettoAziende, but for every object of
	        // the destination company. On failure the exception message is returned in errore and
	        // the result is false.
	        errore = String.Empty;
	        bool esito = true;
	        try
	        {
		        TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

		        SqlCommand cmdDeleteCampi = new SqlCommand("DELETE FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaDestinazione");
		        // No object filter is used here, so a null object code is passed, and
		        // AddParametersDuplica sends it as an empty string that this SQL never references.
		        AddParametersDuplica(cmdDeleteCampi, AziendaBusinessOrigine, AziendaBusinessDestinazione, null);
		        coll.AddCommand(cmdDeleteCampi);

		        SqlCommand cmdDeleteLink = new SqlCommand("DELETE FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaDestinazione");
		        AddParametersDuplica(cmdDeleteLink, AziendaBusinessOrigine, AziendaBusinessDestinazione, null);
		        coll.AddCommand(cmdDeleteLink);

		        SqlCommand cmdInsertLink = new SqlCommand("INSERT INTO BUS_LinkOggettiCategorie " +
		                                                  "(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro, wmt_Codice, FiltroWhere, FascicoliAutomaticiContabilizzazione,ArchiviazioneAutomaticaMassiva) " +
		                                                  "SELECT @AziendaDestinazione, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro, wmt_Codice, FiltroWhere,FascicoliAutomaticiContabilizzazione,ArchiviazioneAutomaticaMassiva " +
		                                                  "FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaOrigine");
		        AddParametersDuplica(cmdInsertLink, AziendaBusinessOrigine, AziendaBusinessDestinazione, null);
		        coll.AddCommand(cmdInsertLink);

		        SqlCommand cmdInsertCampi = new SqlCommand("INSERT INTO BUS_Link_CampiOggetto_CampiCategoria " +
		                                                   "(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) " +
		                                                   "SELECT @AziendaDestinazione, CodOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro " +
		                                                   "FROM BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaOrigine");
		        AddParametersDuplica(cmdInsertCampi, AziendaBusinessOrigine, AziendaBusinessDestinazione, null);
		        coll.AddCommand(cmdInsertCampi);

		        TnetSql.ExecuteTransaction(coll);
		        esito = true;
	        }
	        catch (Exception ex)
	        {
		        errore = ex.Message;
		        esito = false;
	        }

	        return esito;
        }

        public static bool DuplicaAssociazioneCategorieOggetto(int iCodiceCategoria, string aziendaBus, string codiceOggetto, out string errore)
        {
	        errore = String.Empty;
	        return true;
        }

        #region Metodi di Cancellazione

        //metodo di cancellazione
        public SqlCommand GetDeleteCommand()
        {
	        //Genero il command a mano per avere una chiave specifica
	        SqlCommand cmd = new SqlCommand();

	        //Creo il parametro della Primary key originale
	        SqlParameter par;
	        // Only the seven key columns are sent, using the same null-to-DBNull rule and types as
	        // AddParameters. Verifica is not run, so deletion does not depend on string lengths.
	        if (_AziendaBusiness == null)
		        par = new SqlParameter("@AziendaBusiness", DBNull.Value);
	        else
		        par = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);

	        if (_CodOggetto == null)
		        par = new SqlParameter("@CodOggetto", DBNull.Value);
	        else
		        par = new SqlParameter("@CodOggetto", _CodOggetto);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);

	        if (_ProgressivoTipo == null)
		        par = new SqlParameter("@ProgressivoTipo", DBNull.Value);
	        else
		        par = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
	        par.SqlDbType = SqlDbType.Int;
	        cmd.Parameters.Add(par);

	        if (_CodCategoria == null)
		        par = new SqlParameter("@CodCategoria", DBNull.Value);
	        else
		        par = new SqlParameter("@CodCategoria", _CodCategoria);
	        par.SqlDbType = SqlDbType.Int;
	        cmd.Parameters.Add(par);
			
	        if (_Serie == null)
		        par = new SqlParameter("@Serie", DBNull.Value);
	        else
		        par = new SqlParameter("@Serie", _Serie);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);
			
	        if (_Registro == null)
		        par = new SqlParameter("@Registro", DBNull.Value);
	        else
		        par = new SqlParameter("@Registro", _Registro);
	        par.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(par);

	        if (_FiltroWhere == null)
		        par = new SqlParameter("@FiltroWhere", DBNull.Value);
	        else
		        par = new SqlParameter("@FiltroWhere", _FiltroWhere);
	        par.SqlDbType = SqlDbType.NVarChar;
	        cmd.Parameters.Add(par);

	        // A row is deleted only when all seven key values match exactly.
	        cmd.CommandText = "DELETE BUS_LinkOggettiCategorie  WHERE AziendaBusiness = @AziendaBusiness  " +
	                          "AND CodOggetto = @CodOggetto  " +
	                          "AND ProgressivoTipo = @ProgressivoTipo  " +
	                          "AND CodCategoria = @CodCategoria " +
	                          "AND Serie = @Serie "+
	                          "AND Registro = @Registro "+
	                          "AND FiltroWhere = @FiltroWhere ";
	        return cmd;
        }

        /// <summary>
        /// Executes GetDeleteCommand immediately and leaves IsNew unchanged.
        /// </summary>
        public int Delete()
        {
	        return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        #endregion

        /// <summary>
        /// Chooses Insert for a new object and Update() otherwise, discarding their return values.
        /// IsNew is not changed here, so a new object saved twice goes through Insert both times.
        /// Update() matches on the current key, so saving a loaded object after changing its key
        /// fields updates nothing unless some row already has the new key.
        /// </summary>
        public void Save()
            {
            if (IsNew)
                Insert();
            else
                Update();	
            }

        /// <summary>
        /// Returns the command Save would run, without executing it, so it can be added to a batch.
        /// </summary>
        public SqlCommand GetSaveCommand()
            {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();	
            }

        #region Verifiche

		//esegue tutte le verifiche sulle proprietà prima del salvataggio
		private void Verifica()
		{
			// Null and empty strings skip the check; a longer value throws a plain Exception
			// naming the field. For example, Serie "ABCD" has 4 characters against a limit of 3.
			// The limits match GetLength and must change together with it. The three integer
			// fields are not checked.
			if (!string.IsNullOrEmpty(_AziendaBusiness) && _AziendaBusiness.Length > 100)
				throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodOggetto) && _CodOggetto.Length > 16)
				throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TipologiaOggetto) && _TipologiaOggetto.Length > 10)
				throw new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ArchiviazioneAutomatica) && _ArchiviazioneAutomatica.Length > 1)
				throw new Exception("Campo ArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Serie) && _Serie.Length > 3)
				throw new Exception("Campo Serie: la lunghezza eccede i 3 caratteri consentiti");
			if (!string.IsNullOrEmpty(_FascicoloAutomatico) && _FascicoloAutomatico.Length > 1)
				throw new Exception("Campo FascicoloAutomatico: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TabellaGestionale) && _TabellaGestionale.Length > 50)
				throw new Exception("Campo TabellaGestionale: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ArchiviazioneConBarcode) && _ArchiviazioneConBarcode.Length > 1)
				throw new Exception("Campo ArchiviazioneConBarcode: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Registro) && _Registro.Length > 10)
				throw new Exception("Campo Registro: la lunghezza eccede i 10 caratteri consentiti");
			if (!string.IsNullOrEmpty(_FiltroWhere) && _FiltroWhere.Length > 250)
				throw new Exception("Campo FiltroWhere: la lunghezza eccede i 250 caratteri consentiti");		
			if (!string.IsNullOrEmpty(_FascicoliAutomaticiContabilizzazione) && _FascicoliAutomaticiContabilizzazione.Length > 1)
				throw new Exception("Campo FascicoliAutomaticiContabilizzazione: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ArchiviazioneAutomaticaMassiva) && _ArchiviazioneAutomaticaMassiva.Length > 1)
				throw new Exception("Campo ArchiviazioneAutomaticaMassiva: la lunghezza eccede i 1 caratteri consentiti");
		}		    
		#endregion
		/// <summary>
		/// Metodo che riporta la lunghezza del campo, se specificata in context. Altrimenti riporta -1
		/// </summary>
		/// <param name="campo">Nome del campo di cui si vuole sapere la lunghezza</param>
		/// <returns></returns>
		public static int GetLength(string campo)
		{
			// Returns the same maximum lengths that Verifica enforces, looked up by exact,
			// case-sensitive column name. Integer columns and unknown names, including names in
			// the wrong case, give -1.
			switch (campo)
			{
				case "AziendaBusiness": return 100;
				case "CodOggetto": return 16;
				case "TipologiaOggetto": return 10;
				case "ArchiviazioneAutomatica": return 1;
				case "Serie": return 3;
				case "FascicoloAutomatico": return 1;
				case "TabellaGestionale": return 50;
				case "ArchiviazioneConBarcode": return 1;
				case "Registro": return 10;
				case "FiltroWhere": return 250;
				case "FascicoliAutomaticiContabilizzazione": return 1;
				case "ArchiviazioneAutomaticaMassiva": return 1;
				default: return -1;
			}
		}
	
	    /// <summary>
	    /// Constants equal to the table's column names, matching the strings used by GetByReaderRow
	    /// and the query filters, for callers that build queries by name.
	    /// </summary>
	    public struct Columns
	    {
		    public const string AziendaBusiness = "AziendaBusiness";
		    public const string CodOggetto = "CodOggetto";
		    public const string ProgressivoTipo = "ProgressivoTipo";
		    public const string CodCategoria = "CodCategoria";
		    public const string TipologiaOggetto = "TipologiaOggetto";
		    public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
		    public const string Serie = "Serie";
		    public const string FascicoloAutomatico = "FascicoloAutomatico";
		    public const string TabellaGestionale = "TabellaGestionale";
		    public const string ArchiviazioneConBarcode = "ArchiviazioneConBarcode";
		    public const string Registro = "Registro";
		    public const string FiltroWhere = "FiltroWhere";
		    public const string wmt_Codice = "wmt_Codice";
		    public const string FascicoliAutomaticiContabilizzazione = "FascicoliAutomaticiContabilizzazione";
		    public const string ArchiviazioneAutomaticaMassiva = "ArchiviazioneAutomaticaMassiva";
	    }
    }
	#endregion
	
}
