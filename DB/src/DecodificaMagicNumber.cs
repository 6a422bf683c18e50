/*
 * Maps rows of the DecodificaMagicNumber table to objects and writes them back with parameterized
 * INSERT, UPDATE and DELETE commands. Every collection read goes through GetByDataReader, which
 * opens its own connection and turns each row into an entity with GetByReaderRow. GetByPk and
 * GetByTipo build a DecodificaMagicNumber_Query with an equality filter and pass its command to
 * that same reader. The IsNew flag is true for constructed objects and false for loaded ones, and
 * it decides whether Save inserts or updates. Ordering strings given to the _Ord methods are
 * checked against the five known columns before they are put into SQL.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

using System.Data.SqlTypes;







namespace DB
{
	public class DecodificaMagicNumber: EntityGeneric
	{
#region Definizioni

		/// <summary>
		/// Column-name constants; NormalizzaOrdine uses them as the only names accepted for
		/// ordering.
		/// </summary>
		public struct Columns
		{
				public const string Id = "Id";
				public const string Tipo = "Tipo";
				public const string MagicNumberHex = "MagicNumberHex";
				public const string MagicNumberIso = "MagicNumberIso";
				public const string lunghezza = "lunghezza";
		}



#endregion
#region Variabili

		/// <summary>
		/// Nullable backing fields: null stands for a database NULL, both when read and when
		/// written by AddParameters.
		/// </summary>
		private int? _Id;
		private string _Tipo;
		private string _MagicNumberHex;
		private string _MagicNumberIso;
		private int? _lunghezza;


		/// <summary>
		/// True means the next Save runs an INSERT, false means it runs an UPDATE.
		/// </summary>
		private bool _IsNew;

#endregion
#region Proprieta



		public int? Id
		{
		   get
		   {
				return _Id;
		   }
		   set
		   {

					_Id = value;
		   }
		}

		public string Tipo
		{
		   get
		   {
				return _Tipo;
		   }
		   set
		   {

					_Tipo = value;
		   }
		}

		public string MagicNumberHex
		{
		   get
		   {
				return _MagicNumberHex;
		   }
		   set
		   {

					_MagicNumberHex = value;
		   }
		}

		public string MagicNumberIso
		{
		   get
		   {
				return _MagicNumberIso;
		   }
		   set
		   {

					_MagicNumberIso = value;
		   }
		}

		public int? lunghezza
		{
		   get
		   {
				return _lunghezza;
		   }
		   set
		   {

					_lunghezza = value;
		   }
		}



		/// <summary>
		/// Convert.ToInt32 of a null int? yields 0, so an unset Id reads as 0 here instead of null.
		/// </summary>
		public int NN_Id
		{
			get
			{
				try
				{
				return Convert.ToInt32(_Id);
                }
				catch
				{
					return 0;
				}
			}
		}



		/// <summary>
		/// Same non-null view as NN_Id: a null lunghezza reads as 0.
		/// </summary>
		public int NN_lunghezza
		{
			get
			{
				try
				{
				return Convert.ToInt32(_lunghezza);
                }
				catch
				{
					return 0;
				}
			}
		}



		#endregion
#region Custom Properties

		public bool IsNew
		{
		   get
		   {
				return _IsNew;
		   }
		   set
		   {
				_IsNew = value;
		   }
		}

#endregion
#region Costruttori



		/// <summary>
		/// Objects built directly count as new, so Save inserts them; only GetByReaderRow clears
		/// the flag.
		/// </summary>
		public DecodificaMagicNumber()
		{
				_IsNew = true;
		}






#endregion
#region Metodi di Classe

		/// <summary>
		/// Reads each of the five columns by name, so the reader must expose all of them. A DBNull
		/// value leaves the property null. IsNew is set false so saving a loaded object runs an
		/// UPDATE.
		/// </summary>
		private static DecodificaMagicNumber GetByReaderRow(SqlDataReader rd)
		{
			DecodificaMagicNumber tmp = new DecodificaMagicNumber();

				if (rd["Id"] != DBNull.Value)
					{
						tmp.Id = Convert.ToInt32(rd["Id"]);
					}


				if (rd["Tipo"] != DBNull.Value)
					{
						tmp.Tipo = Convert.ToString(rd["Tipo"]);
					}


				if (rd["MagicNumberHex"] != DBNull.Value)
					{
						tmp.MagicNumberHex = Convert.ToString(rd["MagicNumberHex"]);
					}


				if (rd["MagicNumberIso"] != DBNull.Value)
					{
						tmp.MagicNumberIso = Convert.ToString(rd["MagicNumberIso"]);
					}


				if (rd["lunghezza"] != DBNull.Value)
					{
						tmp.lunghezza = Convert.ToInt32(rd["lunghezza"]);
					}




			tmp.IsNew = false;
			return tmp;
		}



		public static DecodificaMagicNumber_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM DecodificaMagicNumber "));
		}

		/// <summary>
		/// ColsOrder is rewritten by NormalizzaOrdine before concatenation, e.g. "tipo desc, Id"
		/// becomes "[Tipo] DESC, [Id]"; an unknown column or direction throws ArgumentException.
		/// </summary>
		public static DecodificaMagicNumber_Collection GetAllCollection_Ord(string ColsOrder)
		{

			return GetByDataReader(new SqlCommand("SELECT * FROM DecodificaMagicNumber ORDER BY " + NormalizzaOrdine(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM DecodificaMagicNumber");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{

			return TnetSql.ExecuteReader("SELECT * FROM DecodificaMagicNumber ORDER BY " + NormalizzaOrdine(ColsOrder) + " ");
		}

/// <summary>
/// The command's Connection is replaced by a new one from TnetSql.ConnectionString, so any
/// connection set by the caller is ignored. The reader and the connection are closed in finally
/// whether or not reading fails.
/// </summary>
public static DecodificaMagicNumber_Collection GetByDataReader(SqlCommand cmd)
		{
			DecodificaMagicNumber_Collection coll = new DecodificaMagicNumber_Collection();

			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;


			cmd.Connection = conn;

			conn.Open();

			bool FirstRow = true;

			try
			{
				rd = cmd.ExecuteReader();
	                while (rd.Read())
	                {
					// Only the first row is checked for totaleRigheQuery. Commands without that
					// column, or with a non-int value, throw inside the empty catch, so
					// TotaleRighePerPaginazione stays 0.
					if (FirstRow)
					{
						FirstRow = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}catch
						{}

					}
	                    coll.Add(GetByReaderRow(rd));
	                }


			}
			catch (SqlException ex)
			{
				// Errors are rethrown as plain Exception carrying the same message, with the
				// original kept as InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch(Exception ex1)
			{
				throw new Exception(ex1.Message, ex1);

			}
			finally
			{
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}


			return coll;
		}

		/// <summary>
		/// Returns the first matching row, or null when no row has that Id.
		/// </summary>
		public static DecodificaMagicNumber GetByPk(object par_Id)
		{
			DecodificaMagicNumber_Query qry = new DecodificaMagicNumber_Query();
			qry.AddWhereUguale("Id", par_Id);
			DecodificaMagicNumber_Collection tmp = qry.GetCollection();

			if (tmp.Count > 0)
			{return tmp[0];}

			return null;
		}

#endregion
#region Metodi Istanza


		private void AddParameters(SqlCommand cmd)
		{
		SqlParameter tmpPar;

		if (_Id == null)
		{
			tmpPar = new SqlParameter("@Id", DBNull.Value);
		}
		else
		{
			tmpPar = new SqlParameter("@Id", _Id);
		}
		tmpPar.SqlDbType = SqlDbType.Int;

		cmd.Parameters.Add(tmpPar);




		if (_Tipo == null)
		{
			tmpPar = new SqlParameter("@Tipo", DBNull.Value);
		}
		else
		{
			tmpPar = new SqlParameter("@Tipo", _Tipo);
		}
		tmpPar.SqlDbType = SqlDbType.NVarChar;

		cmd.Parameters.Add(tmpPar);




		if (_MagicNumberHex == null)
		{
			tmpPar = new SqlParameter("@MagicNumberHex", DBNull.Value);
		}
		else
		{
			tmpPar = new SqlParameter("@MagicNumberHex", _MagicNumberHex);
		}
		tmpPar.SqlDbType = SqlDbType.NVarChar;

		cmd.Parameters.Add(tmpPar);




		if (_MagicNumberIso == null)
		{
			tmpPar = new SqlParameter("@MagicNumberIso", DBNull.Value);
		}
		else
		{
			tmpPar = new SqlParameter("@MagicNumberIso", _MagicNumberIso);
		}
		tmpPar.SqlDbType = SqlDbType.NVarChar;

		cmd.Parameters.Add(tmpPar);




		if (_lunghezza == null)
		{
			tmpPar = new SqlParameter("@lunghezza", DBNull.Value);
		}
		else
		{
			tmpPar = new SqlParameter("@lunghezza", _lunghezza);
		}
		tmpPar.SqlDbType = SqlDbType.Int;

		cmd.Parameters.Add(tmpPar);


		}


		/// <summary>
		/// Verifica runs first, so an overlong string throws before any command exists. Id is
		/// written from the field, so the row gets whatever Id the object holds, or NULL if it is
		/// unset.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{

			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO DecodificaMagicNumber"
				 + "(Id, Tipo, MagicNumberHex, MagicNumberIso, lunghezza)"
									 + " VALUES "
				 + "(@Id, @Tipo, @MagicNumberHex, @MagicNumberIso, @lunghezza)";


			return cmd;
		}



		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}


		/// <summary>
		/// Rows are matched by Id. With a null Id the WHERE becomes Id = NULL, which in SQL matches
		/// no rows.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);

			cmd.CommandText = "UPDATE DecodificaMagicNumber SET"
				  + " Tipo = @Tipo,"
				  + "MagicNumberHex = @MagicNumberHex,"
				  + "MagicNumberIso = @MagicNumberIso,"
				  + "lunghezza = @lunghezza"

				+ " WHERE Id = @Id"
				;
			return cmd;
		}


		public int Update()
		{

			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();


			SqlParameter parDel;
			if (_Id == null)
			{
				parDel = new SqlParameter("@Id", DBNull.Value);
			}
			else
			{
				parDel = new SqlParameter("@Id", _Id);
			}
			parDel.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(parDel);

			cmd.CommandText = "DELETE " +
				" DecodificaMagicNumber WHERE Id = @Id";


			return cmd;
		}

		public int Delete()
		{

			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}




		/// <summary>
		/// Metodo Generico sfruttato per le chiamate da altre collections
		/// </summary>
		public void Save()
		{
			// Executes immediately through TnetSql; IsNew alone chooses INSERT or UPDATE.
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
		/// Metodo Generico sfruttato per le chiamate da altre collections
		/// </summary>
		/// <returns>Ritorna il comando corretto da utilizzare per il salvataggio del dato in concreto</returns>
		public SqlCommand GetSaveCommand()
		{
			// Returns the command without running it and without a Connection, leaving execution
			// to the caller.
			if (IsNew)
			{
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}
#endregion
#region Metodi Di Utility

		/// <summary>
		/// Limits of 50 characters match GetLength. Null and empty strings pass, and lunghezza is
		/// not checked.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50)
			{
				throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_MagicNumberHex) && _MagicNumberHex.Length > 50)
			{
				throw new Exception("Campo MagicNumberHex: la lunghezza eccede i 50 caratteri consentiti");
			}

			if (!string.IsNullOrEmpty(_MagicNumberIso) && _MagicNumberIso.Length > 50)
			{
				throw new Exception("Campo MagicNumberIso: la lunghezza eccede i 50 caratteri consentiti");
			}
		}

		/// <summary>
		/// Null or empty input is returned unchanged. Otherwise each comma-separated item must be a
		/// known column, optionally followed by ASC or DESC.
		/// </summary>
		private static string NormalizzaOrdine(string ColsOrder)
		{
			if (string.IsNullOrEmpty(ColsOrder)) return ColsOrder;

			string[] colonne = { Columns.Id, Columns.Tipo, Columns.MagicNumberHex, Columns.MagicNumberIso, Columns.lunghezza };
			List<string> parti = new List<string>();

			foreach (string voce in ColsOrder.Split(','))
			{
				// Splitting on spaces and tabs with empty entries removed gives one token for
				// "Tipo" or two for "Tipo desc"; three or more tokens throw.
				string[] token = voce.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length < 1 || token.Length > 2)
				{
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}

				// Brackets are stripped so "[tipo]" matches. The case-insensitive match is
				// replaced by the canonical name from Columns, which is then re-bracketed.
				string nome = token[0].Trim('[', ']');
				string trovata = null;
				foreach (string col in colonne)
				{
					if (string.Equals(col, nome, StringComparison.OrdinalIgnoreCase)) trovata = col;
				}
				if (trovata == null)
				{
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				}

				string verso = "";
				if (token.Length == 2)
				{
					// Direction is upper-cased, so "desc" is accepted and emitted as "DESC".
					string dir = token[1].ToUpperInvariant();
					if (dir != "ASC" && dir != "DESC")
					{
						throw new ArgumentException("Ordinamento non valido", "ColsOrder");
					}
					verso = " " + dir;
				}

				parti.Add("[" + trovata + "]" + verso);
			}

			return string.Join(", ", parti.ToArray());
		}

		/// <summary>
		/// Case-sensitive lookup: Id, lunghezza, any other name and "tipo" all give -1.
		/// </summary>
		public static int GetLength(string campo)
		{

			if (campo == "Tipo") return 50;
			if (campo == "MagicNumberHex") return 50;
			if (campo == "MagicNumberIso") return 50;
			return -1;
		}

		/// <summary>
		/// Returns every row whose Tipo equals par_Tipo, or an empty collection.
		/// </summary>
		public static DecodificaMagicNumber_Collection GetByTipo(object par_Tipo)
		{
			DecodificaMagicNumber_Query qry = new DecodificaMagicNumber_Query();
			qry.AddWhereUguale("Tipo", par_Tipo);
			return qry.GetCollection();
		}




#endregion





	}






	/// <summary>
	/// A list of entities plus the row total that GetByDataReader reads from the first row of a
	/// paged result.
	/// </summary>
	[Serializable()]
	public class DecodificaMagicNumber_Collection : List<DecodificaMagicNumber>
	{
		private int _totaleRighePerPaginazione;
		public DecodificaMagicNumber_Collection() {}

		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	}

	/// <summary>
	/// Wraps the table in a derived table with the same alias and records each column's SqlDbType
	/// in ColumnCollectionSqldbtype, a member of EntityQuery.
	/// </summary>
	public class DecodificaMagicNumber_Query : EntityQuery
	{
		public DecodificaMagicNumber_Query()
		{
			select = "SELECT * FROM (SELECT * FROM DecodificaMagicNumber) AS DecodificaMagicNumber";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DecodificaMagicNumber) AS DecodificaMagicNumber";


				EntityQuery_ColumnSqlDbType tmpColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();

		tmpColumnCollectionSqldbtype.Add("Id", System.Data.SqlDbType.Int);
		tmpColumnCollectionSqldbtype.Add("Tipo", System.Data.SqlDbType.NVarChar);
		tmpColumnCollectionSqldbtype.Add("MagicNumberHex", System.Data.SqlDbType.NVarChar);
		tmpColumnCollectionSqldbtype.Add("MagicNumberIso", System.Data.SqlDbType.NVarChar);
		tmpColumnCollectionSqldbtype.Add("lunghezza", System.Data.SqlDbType.Int);


				ColumnCollectionSqldbtype = tmpColumnCollectionSqldbtype;
		}

		public DecodificaMagicNumber_Collection GetCollection()
		{
			return DecodificaMagicNumber.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Runs the paged command from GetSqlCommandPaged through GetByDataReader, which fills
		/// TotaleRighePerPaginazione when the result has a totaleRigheQuery column.
		/// </summary>
		public DecodificaMagicNumber_Collection GetCollectionPaged(System.Nullable<int> numPagina, int dimPagina, string ordineGriglia)
		{
			return DecodificaMagicNumber.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
}
