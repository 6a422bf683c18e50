/*
 * Maps rows of AS_ImprontaInf_TipiDocumento, keyed by the short Codice with two text fields, to
 * objects and writes them back. Loading runs through GetByDataReader, which owns its connection
 * and converts each row with GetByReaderRow; GetAllCollection, GetByPk and the lot-based lookup
 * all pass it a command. Saving runs Verifica to check the 255-character limits, then builds typed
 * parameters in AddParameters. IsNew, which is true for new objects and false for loaded ones,
 * decides between INSERT and UPDATE.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;


namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_TipiDocumento
	/// </summary>

	public class AS_ImprontaInf_TipiDocumento_Validation
	{
		public AS_ImprontaInf_TipiDocumento_Validation()
		{}
		#region "Codice"
		#endregion
		#region "Descrizione"
		#endregion
		#region "ValoreTagXml"
		#endregion	
	}

	public class AS_ImprontaInf_TipiDocumento: EntityGeneric
	{
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string ValoreTagXml = "ValoreTagXml";
		}
		#region "Variabili di classe"

		private Nullable<short> _Codice;
		private string _Descrizione;
		private string _ValoreTagXml;

		/// <summary>
		/// True after the constructor and false after GetByReaderRow. Save and GetSaveCommand
		/// branch on it.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// The names that VerificaOrdinamento accepts in an ORDER BY list, compared without regard
		/// to case.
		/// </summary>
		private static readonly string[] ColonneOrdinabili = { Columns.Codice, Columns.Descrizione, Columns.ValoreTagXml };
		#endregion "Variabili di classe"

		#region "Proprietà"

		public Nullable<short> Codice
		{
			get { return _Codice; }
			set
			{
				_Codice = value;
			}
		}

		public string Descrizione
		{
			get { return _Descrizione; }
			set
			{
				_Descrizione = value;
			}
		}


		public string ValoreTagXml
		{
			get { return _ValoreTagXml; }
			set
			{
				_ValoreTagXml = value;
			}
		}


		/// <summary>
		/// Boxing an unset Codice gives null, and Convert.ToInt16 turns null into 0. So 0 stands
		/// both for a real code of 0 and for no code.
		/// </summary>
		public short NN_Codice
		{
			get
			{
				try
				{
                    return Convert.ToInt16(_Codice);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew
		{
			get { return this._IsNew; }
			set { this._IsNew = value; }
		}
		#endregion "Proprietà"

		#region "Costruttori"
		/// <summary>
		/// The text fields start as empty strings, not null. A new record therefore inserts ''
		/// unless they are set to null, while Codice starts unset and is sent as DBNull.
		/// </summary>
		public AS_ImprontaInf_TipiDocumento():base()
		{

			this._IsNew = true;
			this._Descrizione = "";
			this._ValoreTagXml = "";
		}
		#endregion "Costruttori"

		#region "Private Methods"
		/// <summary>
		/// A NULL Descrizione or ValoreTagXml in the row leaves the constructor's empty string in
		/// place, so loaded text fields are never null here.
		/// </summary>
		private static AS_ImprontaInf_TipiDocumento GetByReaderRow(SqlDataReader rd)
		{
			AS_ImprontaInf_TipiDocumento rec = new AS_ImprontaInf_TipiDocumento();
			if (rd["Codice"] != System.DBNull.Value)
			{
				// Convert.ToInt16 throws OverflowException for a value outside -32768 to 32767.
				// The catch in GetByDataReader rewraps that error as a plain Exception.
				rec.Codice = Convert.ToInt16(rd["Codice"]);
			}
			if (rd["Descrizione"] != System.DBNull.Value)
			{
				rec.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			if (rd["ValoreTagXml"] != System.DBNull.Value)
			{
				rec.ValoreTagXml = Convert.ToString(rd["ValoreTagXml"]);
			}
			rec.IsNew = false;
			return rec;
		}

		/// <summary>
		/// Same rules as the other entities, checked against ColonneOrdinabili. For example,
		/// "Descrizione ASC, [Codice]" passes, "Codice DESC NULLS" fails because it has three
		/// tokens, and "Nome" fails because it is not in the list. Null or empty input is returned
		/// unchecked.
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder)
		{
			if (String.IsNullOrEmpty(colsOrder))
				return colsOrder;
			foreach (string parte in colsOrder.Split(','))
			{
				string[] token = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				bool valido = token.Length == 1 || (token.Length == 2 && (token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) || token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase)));
				if (valido)
				{
					string nome = token[0].Trim('[', ']');
					valido = Array.Exists(ColonneOrdinabili, c => c.Equals(nome, StringComparison.OrdinalIgnoreCase));
				}
				if (!valido)
					throw new ArgumentException("Ordinamento non valido: " + colsOrder);
			}
			return colsOrder;
		}
		#endregion "Private Methods"

		#region "Static Methods"
		/// <summary>
		/// Retrieves all records from AS_ImprontaInf_TipiDocumento table and places them in a GenericCollection.
		/// </summary>
		/// <returns><see cref="AS_ImprontaInf_TipiDocumento_Collection">GenericCollection</see> of <see cref="AS_ImprontaInf_TipiDocumento">AS_ImprontaInf_TipiDocumento</see> objects ordered in original DB order.</returns>
		public static AS_ImprontaInf_TipiDocumento_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand( "SELECT * FROM AS_ImprontaInf_TipiDocumento "));
		}

		public static AS_ImprontaInf_TipiDocumento_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// An invalid ColsOrder throws ArgumentException before GetByDataReader opens a
			// connection.
			return GetByDataReader(new SqlCommand( "SELECT * FROM AS_ImprontaInf_TipiDocumento ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_ImprontaInf_TipiDocumento");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_ImprontaInf_TipiDocumento ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// Retrieves all records from AS_ImprontaInf_TipiDocumento table based on the passed-in where clause and places them in a GenericCollection.
		/// </summary>
		/// <param name="cmd">SqlCommand with where clause.</param>
		/// <returns><see cref="AS_ImprontaInf_TipiDocumento_Collection">GenericCollection</see> of <see cref="AS_ImprontaInf_TipiDocumento">AS_ImprontaInf_TipiDocumento</see> objects ordered in original DB order.</returns>
		public static AS_ImprontaInf_TipiDocumento_Collection GetByDataReader(SqlCommand cmd)
		{
			// Rows are added in the order the reader returns them. An empty result gives an empty
			// collection, not null.
			AS_ImprontaInf_TipiDocumento_Collection coll = new AS_ImprontaInf_TipiDocumento_Collection();

			// The command's connection is replaced by a new one built from
			// TnetSql.ConnectionString.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Only the first row is checked for totaleRigheQuery. If the column is missing or not
			// an int, the exception is swallowed and TotaleRighePerPaginazione stays 0.
			bool impostaTotRowsQuery = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Primo giro
					if (impostaTotRowsQuery)
					{
						impostaTotRowsQuery = false;
						try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { }
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				// Both handlers rethrow as a plain Exception with the same message and keep the
				// original as InnerException.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// Closes the reader, then closes and disposes the connection, whether or not
				// reading failed.
				if (rd != null && !rd.IsClosed)
                    rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return coll;
		}
		/// <summary>
		/// Retrieves the record of AS_ImprontaInf_TipiDocumento table with the passed-in primary key value.
		/// </summary>
		/// <returns>The <see cref="AS_ImprontaInf_TipiDocumento">AS_ImprontaInf_TipiDocumento</see> object found, or null.</returns>
		public static AS_ImprontaInf_TipiDocumento GetByPk(object par_Codice)
		{
			// Filters on Codice alone. If no row matches the result is null; otherwise the first
			// row read is returned.
			AS_ImprontaInf_TipiDocumento_Query q = new AS_ImprontaInf_TipiDocumento_Query();
			q.AddWhereUguale("Codice",par_Codice);
			AS_ImprontaInf_TipiDocumento_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			return null;
		}
		#endregion "Static Methods"

		#region "Insert Update Delete e Save"

		/// <summary>
		/// Used by both the insert and update commands, so all three parameters are present even
		/// though UPDATE uses Codice only in its WHERE clause. Null values are sent as
		/// DBNull.Value.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;

            if (!_Codice.HasValue)
                param = new SqlParameter("@Codice", DBNull.Value);
            else
                param = new SqlParameter("@Codice", _Codice);
            param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);

			if (_Descrizione == null)
                param = new SqlParameter("@Descrizione", DBNull.Value);
			else
                param = new SqlParameter("@Descrizione", _Descrizione);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if (_ValoreTagXml == null)
                param = new SqlParameter("@ValoreTagXml", DBNull.Value);
			else
                param = new SqlParameter("@ValoreTagXml", _ValoreTagXml);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}
		public SqlCommand GetInsertCommand()
		{
			// Verifica throws before the command is built if either text field exceeds 255
			// characters.
			Verifica();
			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

            cmd.CommandText = "INSERT INTO AS_ImprontaInf_TipiDocumento(Codice, Descrizione, ValoreTagXml) VALUES (@Codice, @Descrizione, @ValoreTagXml)";
			return cmd;
		}
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Codice appears only in the WHERE clause, so an update cannot change the key. If
			// Codice is unset, the comparison with NULL matches no row.
			cmd.CommandText = "UPDATE AS_ImprontaInf_TipiDocumento SET " + "Descrizione = @Descrizione," + "ValoreTagXml = @ValoreTagXml" + " WHERE Codice = @Codice";
			return cmd;
		}	
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Needs only the key. Verifica is not called, so the lengths of the text fields do not
		/// matter here.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
            if (!_Codice.HasValue)
                param = new SqlParameter("@Codice", DBNull.Value);
            else
                param = new SqlParameter("@Codice", _Codice);
            param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE AS_ImprontaInf_TipiDocumento WHERE Codice = @Codice";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Insert and Update leave IsNew unchanged, so a second Save on a new object runs INSERT
		/// again.
		/// </summary>
		public void Save()
		{
			if(this.IsNew)
				this.Insert();
			else
				this.Update();
		}
		/// <summary>
		/// Returns the same command that Save would execute, without running it or assigning a
		/// connection.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(this.IsNew)
				return this.GetInsertCommand();
			else
				return this.GetUpdateCommand();
		}
		/// <summary>
		/// Each text field allows at most 255 characters; a 256-character Descrizione throws before
		/// any command exists. Null or empty values pass, and Codice is not checked.
		/// </summary>
		private void Verifica()
		{
			if (!String.IsNullOrEmpty(_Descrizione) && _Descrizione.Length>255)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(_ValoreTagXml) && _ValoreTagXml.Length>255)
				throw new Exception("Campo ValoreTagXml: la lunghezza eccede i 255 caratteri consentiti");
		}


		#endregion

        #region "Addizionali"

        /// <summary>
        /// Prende i tipi documento di impronta informatica relativi a lotti confezionati di un anno fiscale, di una ditta,
        /// e per un anagrafe ditta di impronta informatica.
        /// </summary>
        public static AS_ImprontaInf_TipiDocumento_Collection GetListaTipiDocImprontaInfPerGenerazImprontaInformatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf)
        {
            // Starts from lots whose AnnoImpostaImprontaInf, CodiceDitta and
            // CodiceAnagraficaDittaImprontaInf equal the parameters and whose Stato is 'F'. It
            // follows each lot's TipoDocumento to AS_TipiDocumento_Testata, then that row's
            // TipoDocImprontaInf to this table. Grouping on all three columns makes each matching
            // type appear once, however many lots point to it.
            SqlCommand cmd = new SqlCommand(@"SELECT TIP_DOC_IMPR.* 
            FROM AS_Lotti_Testata AS L INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC 
                    ON L.TipoDocumento = TIP_DOC.Codice 
                JOIN AS_ImprontaInf_TipiDocumento AS TIP_DOC_IMPR 
                    ON TIP_DOC.TipoDocImprontaInf = TIP_DOC_IMPR.Codice 
            WHERE L.AnnoImpostaImprontaInf=@annoFiscale
                 AND L.CodiceDitta=@codiceDitta
                 AND L.Stato='F'
                 AND L.CodiceAnagraficaDittaImprontaInf=@codAnagrafeDittaImprInf
            GROUP BY TIP_DOC_IMPR.Codice, TIP_DOC_IMPR.Descrizione, TIP_DOC_IMPR.ValoreTagXml");
            // The year is sent as Int and both codes as VarChar, so the values are bound as
            // parameters rather than concatenated into the SQL.
            SqlParameter param = new SqlParameter("@annoFiscale", annoFiscale);
            param.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param);
            param = new SqlParameter("@codiceDitta", codiceDitta);
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);
            param = new SqlParameter("@codAnagrafeDittaImprInf", codAnagrafeDittaImprInf);
            param.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param);

            // When no rows match, the method returns null rather than an empty collection. On
            // success TotaleRighePerPaginazione stays 0, because this query returns no
            // totaleRigheQuery column.
            var coll = GetByDataReader(cmd);
            if (coll.Count > 0)
                return coll;
            return null;
        }
        #endregion "Addizionali"
    }

}
