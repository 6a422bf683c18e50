/*
 * Maps rows of the BUS_Link_CampiOggetto_CampiCategoria table to entity objects and back. Reads go
 * through GetByDataReader, which opens its own connection, fills a collection row by row via
 * GetByReaderRow and marks each entity as loaded; the filtered lookups build a
 * BUS_Link_CampiOggetto_CampiCategoria_Query and end in that same method. Writes are built as
 * SqlCommand objects by the Get...Command methods and run through TnetSql.ExecuteNonQuery, with
 * Save choosing insert or update from IsNew. GetUpdateCommand and GetDeleteCommand match a row on
 * seven columns, every one but NomeCampoBus, while the Serie, Registro and category commands leave
 * out CodiceCampoBed and so act on a whole group of field rows.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Instances either come from callers, with IsNew true so Save inserts them, or from
	/// GetByReaderRow, with IsNew false so Save updates them.
	/// </summary>
	public class BUS_Link_CampiOggetto_CampiCategoria : EntityGeneric
	{
		#region Constructor
		public BUS_Link_CampiOggetto_CampiCategoria()
		{
			_IsNew = true;
		}
		#endregion
		#region Fields
		private string _AziendaBusiness;
		private string _CodOggetto;
		/// <summary>
		/// Nullable ints: null means the column was NULL or never set, and every command builder
		/// sends it as DBNull.Value.
		/// </summary>
		private int? _ProgressivoTipo;
		private int? _CodCategoria;
		private string _NomeCampoBus;
		private int? _CodiceCampoBed;
		private string _Serie;
		private string _Registro;
		/// <summary>
		/// Set true by the constructor and false only by GetByReaderRow or an outside write to
		/// IsNew; neither Insert nor Update changes it.
		/// </summary>
		private bool _IsNew;
		#endregion
		#region Properties
		public string AziendaBusiness
		{
			get { return _AziendaBusiness;  }
			set { _AziendaBusiness = value; }
		}
		public string CodOggetto
		{
			get { return _CodOggetto;  }
			set { _CodOggetto = value; }
		}
		public int? ProgressivoTipo
		{
			get { return _ProgressivoTipo;  }
			set { _ProgressivoTipo = value; }
		}
		public int? CodCategoria
		{
			get { return _CodCategoria;  }
			set { _CodCategoria = value; }
		}
		public string NomeCampoBus
		{
			get { return _NomeCampoBus;  }
			set { _NomeCampoBus = value; }
		}
		public int? CodiceCampoBed
		{
			get { return _CodiceCampoBed;  }
			set { _CodiceCampoBed = value; }
		}
		public string Serie
		{
			get { return _Serie;  }
			set { _Serie = value; }
		}
		public string Registro
		{
			get { return _Registro;  }
			set { _Registro = value; }
		}
		#region Custom Property
		/// <summary>
		/// Non-null view of ProgressivoTipo: a value of 7 formats as "7" and parses back to 7,
		/// while null formats as an empty string, Int32.Parse throws and the catch returns 0, so a
		/// stored 0 and a missing value read the same.
		/// </summary>
		public int NN_ProgressivoTipo
		{
			get
			{
				try
				{
					return Int32.Parse(ProgressivoTipo.ToString());
				}
				catch
				{
					return 0; 
				}
			}
		}
		/// <summary>
		/// Same ToString and Parse round trip as NN_ProgressivoTipo, giving 0 when CodCategoria is
		/// null.
		/// </summary>
		public int NN_CodCategoria
		{
			get
			{
				try
				{
					return Int32.Parse(CodCategoria.ToString());
				}
				catch
				{
					return 0; 
				}
			}
		}
		/// <summary>
		/// Same round trip for CodiceCampoBed, giving 0 when it is null.
		/// </summary>
		public int NN_CodiceCampoBed
		{
			get
			{
				try
				{
					return Int32.Parse(CodiceCampoBed.ToString());
				}
				catch
				{
					return 0; 
				}
			}
		}

		public bool IsNew
		{
			get { return _IsNew;  }
			set { _IsNew = value; }
		}
		#endregion
		#endregion
		#region Internal Method
		/// <summary>
		/// Builds one entity from the reader's current row; the result set must expose all eight
		/// columns by name, because the indexer throws on a missing one. A DBNull column leaves its
		/// property null.
		/// </summary>
		private static BUS_Link_CampiOggetto_CampiCategoria GetByReaderRow(SqlDataReader rd)
		{
			BUS_Link_CampiOggetto_CampiCategoria e = new BUS_Link_CampiOggetto_CampiCategoria();

			if (rd["AziendaBusiness"] != DBNull.Value)
				e.AziendaBusiness = rd["AziendaBusiness"].ToString();

			if (rd["CodOggetto"] != DBNull.Value)
				e.CodOggetto = rd["CodOggetto"].ToString();

			if (rd["ProgressivoTipo"] != DBNull.Value)
				e.ProgressivoTipo = Convert.ToInt32(rd["ProgressivoTipo"]);

			if (rd["CodCategoria"] != DBNull.Value)
				e.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);

			if (rd["NomeCampoBus"] != DBNull.Value)
				e.NomeCampoBus = rd["NomeCampoBus"].ToString();

			if (rd["CodiceCampoBed"] != DBNull.Value)
				e.CodiceCampoBed = Convert.ToInt32(rd["CodiceCampoBed"]);

			if (rd["Serie"] != DBNull.Value)
				e.Serie = rd["Serie"].ToString();

			if (rd["Registro"] != DBNull.Value)
				e.Registro = rd["Registro"].ToString();

			// Marking the entity as loaded makes Save and GetSaveCommand produce an UPDATE for it
			// instead of another INSERT.
			e.IsNew = false;
			return e;
		}

		/// <summary>
		/// Guards the text that is concatenated after ORDER BY: null or empty is returned unchanged
		/// with no check, anything else must match the TnetSql.ORDINAMENTO_COLONNE pattern,
		/// ignoring case, or ArgumentException is thrown before any SQL is built.
		/// </summary>
		private static string CheckColsOrder(string ColsOrder)
		{
			if (string.IsNullOrEmpty(ColsOrder))
				return ColsOrder;
			if (!Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/****************************** GET ALL *****************************************************************/
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection()
		{
			// No WHERE clause, so every row of the table comes back, in whatever order the server
			// returns them.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Link_CampiOggetto_CampiCategoria "));
		}

		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The column list goes into the SQL text itself because ORDER BY cannot take a
			// parameter, which is why it passes through CheckColsOrder first.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Link_CampiOggetto_CampiCategoria ORDER BY " + CheckColsOrder(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			// Returns a DataTable from TnetSql rather than entities, so no IsNew flag or
			// pagination total is set.
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Link_CampiOggetto_CampiCategoria");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Link_CampiOggetto_CampiCategoria ORDER BY " + CheckColsOrder(ColsOrder) + " ");
		}

		/**************************** GET BY Collection *************************************************************/
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByDataReader(SqlCommand cmd)
		{
			// Runs the given command on a new connection built from TnetSql.ConnectionString,
			// replacing any connection already set on cmd, and turns each result row into an
			// entity. The command keeps referring to that connection after it has been closed.
			BUS_Link_CampiOggetto_CampiCategoria_Collection collection = new BUS_Link_CampiOggetto_CampiCategoria_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			// Makes the pagination total be read once, from the first row only.
			bool isFirstRow = true;
			try
			{
				rd = cmd.ExecuteReader();				

				while (rd.Read())
				{
					//se sono nella prima riga vado a prendere il valore del totale delle righe ed assegno il valore alla collezione
					if (isFirstRow) {
						isFirstRow = false;
						try
						{
						 // Only commands that return a totaleRigheQuery column set the total; when
						 // the column is absent or not an int, the indexer or cast throws, the
						 // empty catch swallows it, and TotaleRighePerPaginazione stays 0.
						 collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch{}
					}
					// An empty result gives an empty collection with a total of 0; this method
					// never returns null.
					collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException sqlEx)
			{
				// Both catches rethrow a plain Exception with the same message and the original as
				// InnerException, so callers that need the SqlException must read InnerException.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// rd is still null if ExecuteReader threw, hence the null check before closing it.
				if (rd != null && !rd.IsClosed)
					rd.Close();

				// Runs on success and failure alike, so the connection opened above is closed and
				// disposed once the reader is done.
				cn.Close();
				cn.Dispose();
			}
			return collection;
		}

		/******************************** GET BY PK ******************************************************************/
		public static BUS_Link_CampiOggetto_CampiCategoria GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
		{
			// Filters on all seven key columns and returns the first match, or null when nothing
			// matches; any further matching rows are dropped.
			BUS_Link_CampiOggetto_CampiCategoria_Query bus_Link_CampiOggetto_CampiCategoria_Query = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodOggetto", par_CodOggetto);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("ProgressivoTipo", par_ProgressivoTipo);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodCategoria", par_CodCategoria);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodiceCampoBed", par_CodiceCampoBed);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("Serie", par_Serie);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("Registro", par_Registro);
			BUS_Link_CampiOggetto_CampiCategoria_Collection c = bus_Link_CampiOggetto_CampiCategoria_Query.GetCollection();

			if (c.Count > 0)
				return c[0];

			return null;
		}

		/****************************** Add Parameters Command *******************************************************/
		private void AddParameters(SqlCommand cmd)
		{
			// Adds all eight columns as named parameters, a null field becoming DBNull.Value. The
			// insert, the update and both Serie and Registro updates share it, the latter two
			// appending their old-value parameter afterwards; parameters their SQL text does not
			// name are still sent.
			SqlParameter parAziendaBusiness;
			if (_AziendaBusiness == null)
				parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
			else
				parAziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			// Setting SqlDbType after construction replaces the type SqlParameter would infer from
			// the value, so strings are sent as VarChar rather than NVarChar.
			parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parAziendaBusiness);

			SqlParameter parCodOggetto;
			if (_CodOggetto == null)
				parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
			else
				parCodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
			parCodOggetto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parCodOggetto);

			SqlParameter parProgressivoTipo;
			if (_ProgressivoTipo == null)
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo", DBNull.Value);
			else
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
			parProgressivoTipo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parProgressivoTipo);

			SqlParameter parCodCategoria;
			if (_CodCategoria == null)
				parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			else
				parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
			parCodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodCategoria);

			SqlParameter parNomeCampoBus;
			if (_NomeCampoBus == null)
				parNomeCampoBus = new SqlParameter("@NomeCampoBus", DBNull.Value);
			else
				parNomeCampoBus = new SqlParameter("@NomeCampoBus", _NomeCampoBus);
			parNomeCampoBus.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parNomeCampoBus);

			SqlParameter parCodiceCampoBed;
			if (_CodiceCampoBed == null)
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed", DBNull.Value);
			else
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
			parCodiceCampoBed.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodiceCampoBed);

			SqlParameter parSerie;
			if (_Serie == null)
				parSerie = new SqlParameter("@Serie", DBNull.Value);
			else
				parSerie = new SqlParameter("@Serie", _Serie);
			parSerie.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parSerie);

			SqlParameter parRegistro;
			if (_Registro == null)
				parRegistro = new SqlParameter("@Registro", DBNull.Value);
			else
				parRegistro = new SqlParameter("@Registro", _Registro);
			parRegistro.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parRegistro);
		}
		#endregion
		#region Insert
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before the command exists, so an over-long string throws here and no
			// command is returned.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_Link_CampiOggetto_CampiCategoria(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) VALUES (@AziendaBusiness, @CodOggetto, @ProgressivoTipo, @CodCategoria, @NomeCampoBus, @CodiceCampoBed, @Serie, @Registro)";
			return cmd;
		}

		/// <summary>
		/// Executes at once and returns what TnetSql.ExecuteNonQuery returns; IsNew is left as it
		/// is.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion
		#region Update
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Only NomeCampoBus is written; the other seven columns identify the row, so changing
			// any of them on a loaded entity makes the UPDATE look for a different row. A null key
			// field is sent as NULL, and under SQL Server's default ANSI_NULLS a comparison with
			// NULL never matches.
			cmd.CommandText = "UPDATE BUS_Link_CampiOggetto_CampiCategoria SET NomeCampoBus = @NomeCampoBus WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion
		#region Delete
		public SqlCommand GetDeleteCommand()
		{
			// Builds its own seven key parameters instead of calling AddParameters, so
			// @NomeCampoBus is not added and no length check runs before the delete.
			SqlCommand cmd = new SqlCommand();
			SqlParameter parAziendaBusiness;
			if(_AziendaBusiness == null)
				parAziendaBusiness = new SqlParameter("@AziendaBusiness",DBNull.Value);
			else
				parAziendaBusiness = new SqlParameter("@AziendaBusiness",_AziendaBusiness);
			parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parAziendaBusiness);

			SqlParameter parCodOggetto;
			if(_CodOggetto == null)
				parCodOggetto = new SqlParameter("@CodOggetto",DBNull.Value);
			else
				parCodOggetto = new SqlParameter("@CodOggetto",_CodOggetto);
			parCodOggetto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parCodOggetto);

			SqlParameter parProgressivoTipo;
			if(_ProgressivoTipo == null)
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo",DBNull.Value);
			else
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo",_ProgressivoTipo);
			parProgressivoTipo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parProgressivoTipo);

			SqlParameter parCodCategoria;
			if(_CodCategoria == null)
				parCodCategoria = new SqlParameter("@CodCategoria",DBNull.Value);
			else
				parCodCategoria = new SqlParameter("@CodCategoria",_CodCategoria);
			parCodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodCategoria);

			SqlParameter parCodiceCampoBed;
			if(_CodiceCampoBed == null)
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed",DBNull.Value);
			else
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed",_CodiceCampoBed);
			parCodiceCampoBed.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodiceCampoBed);

			SqlParameter parSerie;
			if(_Serie == null)
				parSerie = new SqlParameter("@Serie",DBNull.Value);
			else
				parSerie = new SqlParameter("@Serie",_Serie);
			parSerie.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parSerie);

			SqlParameter parRegistro;
			if(_Registro == null)
				parRegistro = new SqlParameter("@Registro",DBNull.Value);
			else
				parRegistro = new SqlParameter("@Registro",_Registro);
			parRegistro.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parRegistro);

			// Same seven-column match as GetUpdateCommand, so only rows with that exact key are
			// removed.
			cmd.CommandText = "DELETE BUS_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion
		#region Save
		/// <summary>
		/// Picks INSERT or UPDATE from IsNew alone, without checking whether the row already exists
		/// in the table.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Makes the same choice as Save but returns the unexecuted command, leaving the caller to
		/// supply the connection and run it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion

		/// <summary>
		/// Checks string lengths against the same limits GetLength reports; null or empty strings
		/// are skipped and the int columns are not checked. Example: Serie "ABCD" has length 4,
		/// which is over 3, so the Serie message is thrown.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(this._AziendaBusiness))
				if (this._AziendaBusiness.Length > 100)
					throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._CodOggetto))
				if (this._CodOggetto.Length > 16)
					throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._NomeCampoBus))
				if (this._NomeCampoBus.Length > 100)
					throw new Exception("Campo NomeCampoBus: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._Serie))
				if (this._Serie.Length > 3)
					throw new Exception("Campo Serie: la lunghezza eccede i 3 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._Registro))
				if (this._Registro.Length > 10)
					throw new Exception("Campo Registro: la lunghezza eccede i 10 caratteri consentiti");
		}

		/// <summary>
		/// Returns the maximum length of the five string columns, the same numbers Verifica
		/// enforces, and -1 for the int columns or any other name; the comparison is exact and
		/// case-sensitive, so "serie" gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "AziendaBusiness") return 100;
			if (campo == "CodOggetto") return 16;
			if (campo == "NomeCampoBus") return 100;
			if (campo == "Serie") return 3;
			if (campo == "Registro") return 10;
			return -1;
		}

		public SqlCommand GetUpdateSerieCampiCommand(string _SerieOld)
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParametersSerie(cmd, _SerieOld);
			cmd.CommandText = "UPDATE BUS_Link_CampiOggetto_CampiCategoria " +
							" SET Serie = @Serie" +
							" WHERE AziendaBusiness = @AziendaBusiness " +
							" AND CodOggetto = @CodOggetto " +
							" AND ProgressivoTipo = @ProgressivoTipo " +
							" AND CodCategoria = @CodCategoria " +
							" AND Serie = @SerieOld " +
							" AND Registro = @Registro";
			return cmd;
		}

		private void AddParametersSerie(SqlCommand cmd, string _SerieOld)
		{
			// Add Parameters
			this.AddParameters(cmd);

			SqlParameter parSerieOld;
			if (_SerieOld == null)
				parSerieOld = new SqlParameter("@SerieOld", DBNull.Value);
			else
				parSerieOld = new SqlParameter("@SerieOld", _SerieOld);
			parSerieOld.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parSerieOld);
		}

		public SqlCommand GetUpdateRegistroCampiCommand(string _RegistroOld)
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParametersRegistro(cmd, _RegistroOld);
			cmd.CommandText = "UPDATE BUS_Link_CampiOggetto_CampiCategoria " +
							" SET Registro = @Registro" +
							" WHERE AziendaBusiness = @AziendaBusiness " +
							" AND CodOggetto = @CodOggetto " +
							" AND ProgressivoTipo = @ProgressivoTipo " +
							" AND CodCategoria = @CodCategoria " +
							" AND Serie = @Serie " +
							" AND Registro = @RegistroOld";
			return cmd;
		}

		private void AddParametersRegistro(SqlCommand cmd, string _RegistroOld)
		{
			// Add Parameters
			this.AddParameters(cmd);

			SqlParameter parRegistroOld;
			if (_RegistroOld == null)
				parRegistroOld = new SqlParameter("@RegistroOld", DBNull.Value);
			else
				parRegistroOld = new SqlParameter("@RegistroOld", _RegistroOld);
			parRegistroOld.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parRegistroOld);
		}

		/// <summary>
		/// Command per cancellare i campi associati alla categoria che è stata scollegata dall'oggetto
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetDeleteCategoriaCampiCommand()
		{
			// The WHERE below matches six columns and leaves out CodiceCampoBed, so all field rows
			// for that object, type, category, series and register are deleted together.
			SqlCommand cmd = new SqlCommand();
			SqlParameter parAziendaBusiness;
			if (_AziendaBusiness == null)
				parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
			else
				parAziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
			parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parAziendaBusiness);

			SqlParameter parCodOggetto;
			if (_CodOggetto == null)
				parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
			else
				parCodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
			parCodOggetto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parCodOggetto);

			SqlParameter parProgressivoTipo;
			if (_ProgressivoTipo == null)
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo", DBNull.Value);
			else
				parProgressivoTipo = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
			parProgressivoTipo.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parProgressivoTipo);

			SqlParameter parCodCategoria;
			if (_CodCategoria == null)
				parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			else
				parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
			parCodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodCategoria);

			SqlParameter parCodiceCampoBed;
			if (_CodiceCampoBed == null)
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed", DBNull.Value);
			else
				parCodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
			parCodiceCampoBed.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parCodiceCampoBed);

			SqlParameter parSerie;
			if (_Serie == null)
				parSerie = new SqlParameter("@Serie", DBNull.Value);
			else
				parSerie = new SqlParameter("@Serie", _Serie);
			parSerie.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parSerie);

			SqlParameter parRegistro;
			if (_Registro == null)
				parRegistro = new SqlParameter("@Registro", DBNull.Value);
			else
				parRegistro = new SqlParameter("@Registro", _Registro);
			parRegistro.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(parRegistro);

			cmd.CommandText = " DELETE BUS_Link_CampiOggetto_CampiCategoria " +
								" WHERE AziendaBusiness = @AziendaBusiness " +
								" AND CodOggetto = @CodOggetto " +
								" AND ProgressivoTipo = @ProgressivoTipo " +
								" AND CodCategoria = @CodCategoria " +
								" AND Serie = @Serie " +
								" AND Registro = @Registro";
			return cmd;
		}

		/// <summary>
		/// Cancella i campi associati alla categoria che è stata scollegata dall'oggetto
		/// </summary>
		/// <returns></returns>
		public int DeleteOnCategoriaChange()
		{
			// Executes immediately through TnetSql; no Verifica call runs first.
			return TnetSql.ExecuteNonQuery(GetDeleteCategoriaCampiCommand());
		}

		/// <summary>
		/// Filters only on CodCategoria plus CodiceCampoBed within the given list, across every
		/// AziendaBusiness and CodOggetto; an empty result comes back as null, not an empty
		/// collection, so callers must check for null.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByCodCat_CampiToDelinCodiceCampoBed(int? codCategoria, List<object> lstObjCampiDaEliminare)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query bus_Link_CampiOggetto_CampiCategoria_Query = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodCategoria", codCategoria);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereIn("CodiceCampoBed", lstObjCampiDaEliminare.ToArray());

			BUS_Link_CampiOggetto_CampiCategoria_Collection c = bus_Link_CampiOggetto_CampiCategoria_Query.GetCollection();
			if (c.Count > 0)
				return c;
			else
				return null;
		}

		/// <summary>
		/// Same null-on-empty result as the method above, for a single CodiceCampoBed value.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByCodCatCodiceCampoBed(int? codCategoria, int NumCampoBed)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query bus_Link_CampiOggetto_CampiCategoria_Query = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodCategoria", codCategoria);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodiceCampoBed", NumCampoBed);

			BUS_Link_CampiOggetto_CampiCategoria_Collection c = bus_Link_CampiOggetto_CampiCategoria_Query.GetCollection();
			if (c.Count > 0)
				return c;
			else
				return null;
		}

		/// <summary>
		/// Matches only two columns, so several rows can qualify, yet only the first the reader
		/// yields is returned, or null when none does.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria GetByAziendaCodOggetto(object par_AziendaBusiness, object par_CodOggetto)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query bus_Link_CampiOggetto_CampiCategoria_Query = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodOggetto", par_CodOggetto);
			BUS_Link_CampiOggetto_CampiCategoria_Collection c = bus_Link_CampiOggetto_CampiCategoria_Query.GetCollection();

			if (c.Count > 0)
				return c[0];

			return null;
		}

		/// <summary>
		/// Matches every key column except CodiceCampoBed, the same group the Serie, Registro and
		/// category commands act on; the arguments put Registro before Serie, unlike GetByPk, and
		/// an empty result becomes null.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetByTestata(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria, object par_ProgressivoTipo, object par_Registro, object par_Serie)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query bus_Link_CampiOggetto_CampiCategoria_Query = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodOggetto", par_CodOggetto);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("CodCategoria", par_CodCategoria);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("ProgressivoTipo", par_ProgressivoTipo);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("Registro", par_Registro);
			bus_Link_CampiOggetto_CampiCategoria_Query.AddWhereUguale("Serie", par_Serie);
			BUS_Link_CampiOggetto_CampiCategoria_Collection c = bus_Link_CampiOggetto_CampiCategoria_Query.GetCollection();

			if (c.Count > 0)
				return c;

			return null;
		}

		/// <summary>
		/// Unlike the lookups above, the GetAllCollection overloads return the collection even when
		/// it is empty.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(string AziendaBusiness, int CodCategoria, int ProgrTipo)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query q = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			q.AddWhereUguale("AziendaBusiness", AziendaBusiness);
			q.AddWhereUguale("CodCategoria", CodCategoria);
			q.AddWhereUguale("ProgressivoTipo", ProgrTipo);
			return q.GetCollection();
		}

		/// <summary>
		/// Filters on AziendaBusiness alone, so every field row of that value comes back.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(string AziendaBusiness)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query q = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			q.AddWhereUguale("AziendaBusiness", AziendaBusiness);
			return q.GetCollection();
		}

		/// <summary>
		/// Adds CodOggetto to the three filters of the first overload.
		/// </summary>
		public static BUS_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection(string AziendaBusiness, int CodCategoria, string CodOggetto, int ProgrTipo)
		{
			BUS_Link_CampiOggetto_CampiCategoria_Query q = new BUS_Link_CampiOggetto_CampiCategoria_Query();
			q.AddWhereUguale("AziendaBusiness", AziendaBusiness);
			q.AddWhereUguale("CodCategoria", CodCategoria);
			q.AddWhereUguale("CodOggetto", CodOggetto);
			q.AddWhereUguale("ProgressivoTipo", ProgrTipo);
			return q.GetCollection();
		}

		#region Helper Struct
		/// <summary>
		/// Contiene lista con nome colonne DB
		/// </summary>
		public struct Columns
		{
			/// <summary>
			/// Each constant equals the column name used in the SQL text and in the filters above,
			/// so it can be passed to AddWhereUguale instead of a string literal.
			/// </summary>
			public const string AziendaBusiness = "AziendaBusiness";
			public const string CodOggetto = "CodOggetto";
			public const string ProgressivoTipo = "ProgressivoTipo";
			public const string CodCategoria = "CodCategoria";
			public const string NomeCampoBus = "NomeCampoBus";
			public const string CodiceCampoBed = "CodiceCampoBed";
			public const string Serie = "Serie";
			public const string Registro = "Registro";
		}
		#endregion

	}
}
