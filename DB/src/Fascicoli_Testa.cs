/*
 * Maps rows of the Fascicoli_Testa table to objects and runs the SQL that reads, writes and
 * deletes them. Reads go through GetByDataReader, which opens its own connection and builds one
 * object per row with GetByReaderRow. Objects built that way have IsNew false and fresh ones have
 * it true, and Save and GetSaveCommand use that flag to choose between INSERT and UPDATE. Every
 * write first passes Verifica's length checks and binds all fields through AddParameters.
 * RicercaFiltro composes a filtered search that, for non-administrators, joins group rights so
 * only rows the user's groups may read, or write, come back.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Globalization;

using Utility;


namespace DB
{
	public class Fascicoli_Testa : EntityGeneric
	{
		/// <summary>
		/// Key of the row; it is written explicitly by the INSERT and drives every WHERE on Codice,
		/// so it must be set before inserting, updating or deleting.
		/// </summary>
		private int? _Codice;
		private System.String _CodiceDitta;
		private System.String _Descrizione;
		private System.String _UtenteCreatore;
		/// <summary>
		/// Single-character flag: the constructor sets it to "N" and Verifica rejects anything
		/// longer than one character.
		/// </summary>
		private System.String _Automatico;
		private string _Temporaneo;
		private DateTime? _DataApertura;
		private DateTime? _DataChiusura;
		private System.String _Note;
		private System.String _Riferimento1;
		private System.String _Riferimento2;
		private System.String _Riferimento3;
		private int? _idWorkFlow;
		/// <summary>
		/// Single-character flag that SetBloccoFascicolo writes as "S" or "N" straight to the
		/// table; the constructor leaves it null, so a new object inserts DBNull unless it is set.
		/// </summary>
		private string _Blocco;
		private System.String _Completo;
		/// <summary>
		/// True for objects made by the constructor and false for those read by GetByReaderRow;
		/// Save and GetSaveCommand branch on it.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// Builds, but does not run, a command that removes every row of one company code; a null
		/// name binds DBNull, which under SQL's default null comparison matches no row.
		/// </summary>
		public static SqlCommand GetDeleteCommand(string nomeDitta)
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramField;

			if (nomeDitta == null)
				paramField = new SqlParameter("@Ditta", System.DBNull.Value);
			else
				paramField = new SqlParameter("@Ditta", nomeDitta);
			paramField.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(paramField);
			cmd.CommandText = "DELETE FROM Fascicoli_Testa " +
						" WHERE CodiceDitta =  @Ditta";

			return cmd;
		}

        /// <summary>
        /// Returns the highest Codice in the table, or 0 when there is none.
        /// </summary>
        public static int GetMaxCodice()
        {
            DataTable dt = TnetSql.ExecuteReader("SELECT max(Codice) AS massimo FROM  [Fascicoli_Testa] ");
            int result = 0;
            if (dt != null && dt.Rows.Count > 0)
            {
                // On an empty table MAX yields NULL, whose ToString is empty, so TryParse fails
                // and result stays 0.
                int.TryParse(dt.Rows[0]["massimo"].ToString(), out result);
            }
            return result;
        }

        /// <summary>
        /// Returns a description not yet used in the table by appending "_1", "_2" and so on until
        /// a free one is found.
        /// </summary>
        public static string ValidaDescrizioNew(string Desc)
        {
            // Single quotes are doubled so the value stays inside the SQL string literal; a null
            // Desc throws on Replace.
            DataTable dt = TnetSql.ExecuteReader("SELECT count(Codice) AS massimo FROM  [Fascicoli_Testa] where Descrizione ='" + Desc.Replace("'", "''") + "'");
            int result = 0;
            if (dt != null && dt.Rows.Count > 0)
            {
                int.TryParse(dt.Rows[0]["massimo"].ToString(), out result);
            }
            if (result == 0)
                return Desc;
            int i = 1;

            // Worked example: if "Pratica" and "Pratica_1" both exist but "Pratica_2" does not,
            // the second pass finds count 0 and returns "Pratica_2". The loop is left only through
            // the return inside it.
            while (result > 0)
            {
                 dt = TnetSql.ExecuteReader("SELECT count(Codice) AS massimo FROM  [Fascicoli_Testa] where Descrizione ='" + Desc.Replace("'", "''") + "_"+i.ToString()+"'");
                 if (dt != null && dt.Rows.Count > 0)
                 {
                     int.TryParse(dt.Rows[0]["massimo"].ToString(), out result);
                 }
                 if (result == 0)
                 {
                     return Desc+"_"+i.ToString();
                 }
                 i++;
            }
            return Desc;
        }

		/// <summary>
		/// Deletes this record together with the rows in other tables that refer to its Codice,
		/// returning true on success and false if any step throws, with the exception swallowed.
		/// </summary>
		public bool DeleteCascate()
		{
			try
			{
				TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();
				// Each command gets its own SqlParameter because ADO.NET lets a parameter belong
				// to only one command's parameter collection; reusing one would throw.
				SqlCommand cmd = new SqlCommand();
				SqlParameter paramField;

				if (Codice == null)
					paramField = new SqlParameter("@Codice", System.DBNull.Value);
				else
					paramField = new SqlParameter("@Codice", Codice);
				paramField.SqlDbType = SqlDbType.Int;

				cmd.Parameters.Add(paramField);
				cmd.CommandText = "DELETE BUS_FascicoliAutomatici " +
							" WHERE CodFascicolo = @Codice";
				cmdColl.AddCommand(cmd);

				SqlCommand cmd1 = new SqlCommand();
				SqlParameter paramField2;

				if (Codice == null)
					paramField2 = new SqlParameter("@Codice", System.DBNull.Value);
				else
					paramField2 = new SqlParameter("@Codice", Codice);
				paramField2.SqlDbType = SqlDbType.Int;

				cmd1.Parameters.Add(paramField2);
				cmd1.CommandText = "DELETE Fascicoli_Corpo " +
							" WHERE CodFascicolo = @Codice";
				cmdColl.AddCommand(cmd1);


				SqlCommand cmd2 = new SqlCommand();
				SqlParameter paramField3;

				if (Codice == null)
					paramField3 = new SqlParameter("@Codice", System.DBNull.Value);
				else
					paramField3 = new SqlParameter("@Codice", Codice);
				paramField3.SqlDbType = SqlDbType.Int;

				cmd2.Parameters.Add(paramField3);
				// DirittiGruppi holds rights for more than one kind of object, so Tipo "F" limits
				// the delete to rights on this kind of record.
				SqlParameter paramField4 = new SqlParameter("@Tipo", "F");
				paramField4.SqlDbType = SqlDbType.NVarChar;
				cmd2.Parameters.Add(paramField4);


				cmd2.CommandText = "DELETE DirittiGruppi " +
							" WHERE Codice = @Codice and Tipo=@Tipo ";
				cmdColl.AddCommand(cmd2);

                SqlCommand cmdwfa = new SqlCommand();
                SqlParameter paramFieldWfa = new SqlParameter();
                if (this.Codice == null)
                    paramFieldWfa = new SqlParameter("@Codice", System.DBNull.Value);
                else
                    paramFieldWfa = new SqlParameter("@Codice", this.Codice);
                paramFieldWfa.SqlDbType = SqlDbType.Int;

                cmdwfa.Parameters.Add(paramFieldWfa);
                cmdwfa.CommandText = "DELETE WF_Attivita " +
                            " WHERE codiceFascicolo = @Codice";
                cmdColl.AddCommand(cmdwfa);


				SqlCommand cmd3 = new SqlCommand();
				SqlParameter paramField5;

				if (Codice == null)
					paramField5 = new SqlParameter("@Codice", System.DBNull.Value);
				else
					paramField5 = new SqlParameter("@Codice", Codice);
				paramField5.SqlDbType = SqlDbType.Int;

				cmd3.Parameters.Add(paramField5);
				// The head row is removed last, after every dependent row keyed on the same Codice
				// has been queued.
				cmd3.CommandText = "DELETE Fascicoli_Testa " +
							" WHERE Codice = @Codice";
				cmdColl.AddCommand(cmd3);

				// All five commands go to ExecuteTransaction in the order they were added.
				TnetSql.ExecuteTransaction(cmdColl);
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}

        /// <summary>
        /// Returns true when the user belongs to at least one group that has write rights both on
        /// this record (DirittiGruppi, Tipo "F") and at company level (DirittiGruppiDitta).
        /// </summary>
        public static bool IsPermessoUtenteScrittura(Int32 par_codFascicolo, object par_Utente)
        {
            string stringaSql =
                " SELECT DISTINCT DirittiGruppi.Codice as codFasc  FROM         Gruppi_AssociazioneUtenti " +
                " INNER JOIN  DirittiGruppi " +
                " ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo  " +
                " INNER JOIN  DirittiGruppiDitta " +
                " ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo  " +
                " WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)  " +
                " AND      (DirittiGruppi.Tipo = 'F')  " +
                " AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S') " +
                " AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S') " +
                " And DirittiGruppi.Codice=@Codice AND (DirittiGruppi.Scrittura = 'S') and (DirittiGruppiDitta.Scrittura = 'S') ";

          
            SqlCommand cmd = new SqlCommand();
            SqlParameter paramField1 = new SqlParameter("@Codice", par_codFascicolo);
            paramField1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramField1);
            cmd.CommandText = stringaSql;
            SqlParameter paramField = new SqlParameter("@Utente", par_Utente);
            paramField.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramField);

            DataTable dt = TnetSql.ExecuteReader(cmd);

            // A null table from ExecuteReader is treated as no rights.
            if (dt == null)
                return false;
            return dt.Rows.Count > 0;

        }

		
		#region CercaFiltro

		/// <summary>
		/// Searches records with the caller's filters, limited to the row count from
		/// Parametri.GetTopGriglia when it is positive, and for non-administrators restricted to
		/// records their groups can see.
		/// </summary>
		public static Fascicoli_Testa_Collection RicercaFiltro(List<ClsFiltroGenerico> filtriFascicoli, string filtroAndOr, string elencoFascicoli, string Operatore, object par_Utente, bool bScrittura, bool bAmministratore)
		{
			int? topG = Parametri.GetTopGriglia();

			for (int i = 0; i < filtriFascicoli.Count; i++)
			{
				// Qualifies every filter's column with the table name so it stays unambiguous once
				// the rights subquery is joined.
				filtriFascicoli[i].Suffisso = " Fascicoli_Testa.";
			}
			// The code below relies on a non-empty filtro_SQL already carrying its own WHERE,
			// since it then only appends " And ".
			string filtro_SQL = EntityDinamica.CostruisciFiltri(filtriFascicoli, filtroAndOr);

			string stringaSql =
				" SELECT  distinct ";
			if (topG.HasValue && topG.Value > 0)
				stringaSql += " Top " + topG.ToString();
			stringaSql +=
				"  Fascicoli_Testa.* FROM Fascicoli_Testa ";
			string strJoin =
				" inner join  (SELECT DISTINCT DirittiGruppi.Codice as codFasc  FROM         Gruppi_AssociazioneUtenti " +
				" INNER JOIN  DirittiGruppi " +
				" ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo  " +
				" INNER JOIN  DirittiGruppiDitta " +
				" ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo  " +
				" WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)  " +
				" AND      (DirittiGruppi.Tipo = 'F')  " +
				" AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S')" +
				" AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S') ";
			// With bScrittura the subquery keeps only records where both the record right and the
			// company right grant writing.
			if (bScrittura)
				strJoin += " AND (DirittiGruppi.Scrittura = 'S') and (DirittiGruppiDitta.Scrittura = 'S') ";

			strJoin += "  )as diritti " +
				"  on diritti.codFasc=Fascicoli_Testa.Codice ";



			// Administrators get no rights join at all, so every row matching the filters is
			// returned.
			if (!bAmministratore)
			{
				stringaSql += strJoin + filtro_SQL;
			}
			else
			{
				stringaSql += filtro_SQL;
			}


			// Operatore is spliced between the column and the list, e.g. "IN" with "3,7" gives
			// "Fascicoli_Testa.Codice IN (3,7)".
			if (Operatore != string.Empty)
			{
				if (filtro_SQL == string.Empty)
				{
					stringaSql += " WHERE ";
				}
				else
				{
					stringaSql += " And ";
				}

				// An empty list becomes "-1" so the clause still parses: with "IN" it gives
				// "Codice IN (-1)".
				if (elencoFascicoli == string.Empty)
					elencoFascicoli = "-1";
				stringaSql += " Fascicoli_Testa.Codice " + Operatore + " (" + elencoFascicoli + ")";
			}

			SqlCommand cmd = new SqlCommand();

			cmd.CommandText = stringaSql;

			// @Utente appears only in the rights subquery, so the parameter is added only when
			// that join is in the text.
			if (!bAmministratore)
			{
				SqlParameter paramField = new SqlParameter("@Utente", par_Utente);
				paramField.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(paramField);
			}

			return Fascicoli_Testa.GetByDataReader(cmd);
		}

		/// <summary>
		/// Same search as the overload above, but the row limit comes from top instead of
		/// Parametri.GetTopGriglia; zero or a negative value means no TOP clause.
		/// </summary>
		public static Fascicoli_Testa_Collection RicercaFiltro(List<ClsFiltroGenerico> filtriFascicoli, string filtroAndOr, string elencoFascicoli, string Operatore, object par_Utente, bool bScrittura, bool bAmministratore, int top)
		{
			int? topG = top;

			for (int i = 0; i < filtriFascicoli.Count; i++)
			{
				filtriFascicoli[i].Suffisso = " Fascicoli_Testa.";
			}
			string filtro_SQL = EntityDinamica.CostruisciFiltri(filtriFascicoli, filtroAndOr);

			string stringaSql =
				"SELECT  distinct ";
			// topG is never null here, so the lifted comparison is simply top > 0.
			if (topG > 0)
				stringaSql += " Top " + topG.ToString();
			stringaSql +=
				" Fascicoli_Testa.* FROM Fascicoli_Testa ";
			string strJoin =
				" inner join  (SELECT DISTINCT DirittiGruppi.Codice as codFasc  FROM         Gruppi_AssociazioneUtenti " +
				" INNER JOIN  DirittiGruppi " +
				" ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppi.CodGruppo  " +
				" INNER JOIN  DirittiGruppiDitta " +
				" ON Gruppi_AssociazioneUtenti.CodGruppo = DirittiGruppiDitta.CodGruppo  " +
				" WHERE     (Gruppi_AssociazioneUtenti.Utente = @Utente)  " +
				" AND      (DirittiGruppi.Tipo = 'F')  " +
				" AND (DirittiGruppi.Lettura = 'S' or DirittiGruppi.Scrittura = 'S')" +
				" AND (DirittiGruppiDitta.Lettura = 'S' or DirittiGruppiDitta.Scrittura = 'S') ";



			if (bScrittura)
				strJoin += " AND (DirittiGruppi.Scrittura = 'S') and (DirittiGruppiDitta.Scrittura = 'S') ";

			strJoin += "  )as diritti " +
				"  on diritti.codFasc=Fascicoli_Testa.Codice ";



			if (!bAmministratore)
			{
				stringaSql += strJoin + filtro_SQL;
			}
			else
			{
				stringaSql += filtro_SQL;
			}


			if (Operatore != string.Empty)
			{
				if (filtro_SQL == string.Empty)
				{
					stringaSql += " WHERE ";
				}
				else
				{
					stringaSql += " And ";
				}

				if (elencoFascicoli == string.Empty)
					elencoFascicoli = "-1";
				stringaSql += " Fascicoli_Testa.Codice " + Operatore + " (" + elencoFascicoli + ")";
			}

			SqlCommand cmd = new SqlCommand();

			cmd.CommandText = stringaSql;

			if (!bAmministratore)
			{
				SqlParameter paramField = new SqlParameter("@Utente", par_Utente);
				paramField.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(paramField);
			}



			return Fascicoli_Testa.GetByDataReader(cmd);

		}

		#endregion

		/// <summary>
		/// Sets the Blocco flag of one record to "S" or "N" and returns false if the command
		/// throws. A Codice with no row still returns true, since the affected count is not
		/// checked.
		/// </summary>
		public static bool SetBloccoFascicolo(int fascicolo_testa_ID, bool isBloccato)
		{

            TnetSqlCommandCollection cmdMultiColl = new TnetSqlCommandCollection();
            SqlCommand cmdMulti = new SqlCommand();

            SqlParameter prmIDTest = new SqlParameter("@ID", fascicolo_testa_ID); prmIDTest.SqlDbType = SqlDbType.Int;
            cmdMulti.Parameters.Add(prmIDTest);
            SqlParameter prmBloccoDocTest = new SqlParameter("@IsBloccato", (isBloccato) ? "S" : "N"); prmBloccoDocTest.SqlDbType = SqlDbType.NVarChar;
            cmdMulti.Parameters.Add(prmBloccoDocTest);

            cmdMulti.CommandText = "UPDATE [Fascicoli_Testa] " +
                   "SET [Blocco] = @IsBloccato " +
                   "WHERE [Codice] = @ID";
            cmdMultiColl.AddCommand(cmdMulti);

			try
			{
                TnetSql.ExecuteTransaction(cmdMultiColl);
				return true;
			}
			catch (Exception)
			{
				return false;
			}
		}

		#region Proprieta

		/// <summary>
		/// Properties below are plain accessors over the fields, except the _Str and NN_ ones,
		/// which convert.
		/// </summary>
		public int? Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}

		public string CodiceDitta
		{
			get { return _CodiceDitta; }
			set { _CodiceDitta = value; }
		}

		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public string UtenteCreatore
		{
			get { return _UtenteCreatore; }
			set { _UtenteCreatore = value; }
		}

		public string Automatico
		{
			get { return _Automatico; }
			set { _Automatico = value; }
		}

		public string Temporaneo
		{
			get { return _Temporaneo; }
			set { _Temporaneo = value; }
		}

		public DateTime? DataApertura
		{
			get { return _DataApertura; }
			set { _DataApertura = value; }
		}

		/// <summary>
		/// String view of DataApertura: reading formats through TnetConvert.ToDataString and
		/// writing parses through TnetConvert.ToDatetimeOrNull, so a value that fails to parse can
		/// leave the date null.
		/// </summary>
		public string DataApertura_Str
		{
			get { return TnetConvert.ToDataString(_DataApertura); }
			set { _DataApertura = TnetConvert.ToDatetimeOrNull(value); }
		}

		public DateTime? DataChiusura
		{
			get { return _DataChiusura; }
			set { _DataChiusura = value; }
		}

		/// <summary>
		/// String view of DataChiusura, converted the same way as DataApertura_Str.
		/// </summary>
		public string DataChiusura_Str
		{
			get { return TnetConvert.ToDataString(_DataChiusura); }
			set { _DataChiusura = TnetConvert.ToDatetimeOrNull(value); }
		}

		public string Note
		{
			get { return _Note; }
			set { _Note = value; }
		}

		public string Riferimento1
		{
			get { return _Riferimento1; }
			set { _Riferimento1 = value; }
		}

		public string Riferimento2
		{
			get { return _Riferimento2; }
			set { _Riferimento2 = value; }
		}

		public string Riferimento3
		{
			get { return _Riferimento3; }
			set { _Riferimento3 = value; }
		}

		public int? idWorkFlow
		{
			get { return _idWorkFlow; }
			set { _idWorkFlow = value; }
		}

		public string Blocco
		{
			get { return _Blocco; }
			set { _Blocco = value; }
		}

		public string Completo
		{
			get { return _Completo; }
			set { _Completo = value; }
		}

		/// <summary>
		/// Non-nullable view of Codice: a null value boxes to a null object, which Convert.ToInt32
		/// turns into 0.
		/// </summary>
		public int NN_Codice
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Codice);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Non-nullable view of DataApertura: a null value reaches Convert.ToDateTime as a null
		/// object, which yields DateTime.MinValue.
		/// </summary>
		public DateTime NN_DataApertura
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataApertura);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		public DateTime NN_DataChiusura
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataChiusura);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		/// <summary>
		/// Non-nullable view of idWorkFlow; null becomes 0 the same way as in NN_Codice.
		/// </summary>
		public int NN_idWorkFlow
		{
			get
			{
				try
				{
					return Convert.ToInt32(_idWorkFlow);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		#endregion

		/// <summary>
		/// Defaults make a new object insertable without setting every field: text fields empty,
		/// flags "N", both dates 1 January 1900, while Codice, idWorkFlow and Blocco stay null.
		/// </summary>
		public Fascicoli_Testa()
		{
			_IsNew = true;
			_CodiceDitta = "";
			_Descrizione = "";
			_UtenteCreatore = "";
			_Automatico = "N";
			_Temporaneo = "N";
			// The date is parsed with the Italian culture, which reads day before month; with
			// 01/01 both orders give the same date.
			_DataApertura = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
			_DataChiusura = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
			_Note = "";
			_Riferimento1 = "";
			_Riferimento2 = "";
			_Riferimento3 = "";
			_Completo = "N";
		}

		#region Lettura

		/// <summary>
		/// Copies one reader row into a new object, overwriting a default only when the column is
		/// not DBNull, so a NULL DataApertura keeps 1 January 1900 and a NULL Descrizione keeps "".
		/// </summary>
		private static Fascicoli_Testa GetByReaderRow(SqlDataReader rd)
		{
			Fascicoli_Testa fascicolo = new Fascicoli_Testa();

			// The reader must expose all fifteen columns by these names; the indexer throws for a
			// missing one, which SELECT * and Fascicoli_Testa.* both avoid.
			if (rd["Codice"] != System.DBNull.Value)
				fascicolo.Codice = Convert.ToInt32(rd["Codice"]);
			if (rd["CodiceDitta"] != System.DBNull.Value)
				fascicolo.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				fascicolo.Descrizione = Convert.ToString(rd["Descrizione"]);
			if (rd["UtenteCreatore"] != System.DBNull.Value)
				fascicolo.UtenteCreatore = Convert.ToString(rd["UtenteCreatore"]);
			if (rd["Automatico"] != System.DBNull.Value)
				fascicolo.Automatico = Convert.ToString(rd["Automatico"]);
			if (rd["Temporaneo"] != System.DBNull.Value)
				fascicolo.Temporaneo = Convert.ToString(rd["Temporaneo"]);
			if (rd["DataApertura"] != System.DBNull.Value)
				fascicolo.DataApertura = Convert.ToDateTime(rd["DataApertura"]);
			if (rd["DataChiusura"] != System.DBNull.Value)
				fascicolo.DataChiusura = Convert.ToDateTime(rd["DataChiusura"]);
			if (rd["Note"] != System.DBNull.Value)
				fascicolo.Note = Convert.ToString(rd["Note"]);
			if (rd["Riferimento1"] != System.DBNull.Value)
				fascicolo.Riferimento1 = Convert.ToString(rd["Riferimento1"]);
			if (rd["Riferimento2"] != System.DBNull.Value)
				fascicolo.Riferimento2 = Convert.ToString(rd["Riferimento2"]);
			if (rd["Riferimento3"] != System.DBNull.Value)
				fascicolo.Riferimento3 = Convert.ToString(rd["Riferimento3"]);
			if (rd["idWorkFlow"] != System.DBNull.Value)
				fascicolo.idWorkFlow = Convert.ToInt32(rd["idWorkFlow"]);
			if (rd["Blocco"] != System.DBNull.Value)
				fascicolo.Blocco = Convert.ToString(rd["Blocco"]);
			if (rd["Completo"] != System.DBNull.Value)
				fascicolo.Completo = Convert.ToString(rd["Completo"]);

			// Marks the object as stored so a later Save issues an UPDATE.
			fascicolo.IsNew = false;
			return fascicolo;
		}

		/// <summary>
		/// Loads every row in the table's default order.
		/// </summary>
		public static Fascicoli_Testa_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Fascicoli_Testa "));
		}

		/// <summary>
		/// ColsOrder is placed as-is after ORDER BY, e.g. "Descrizione DESC".
		/// </summary>
		public static Fascicoli_Testa_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Fascicoli_Testa ORDER BY " + ColsOrder + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_Testa");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_Testa ORDER BY " + ColsOrder + " ");
		}

		/// <summary>
		/// Runs cmd on a connection of its own and returns one object per row; the caller's command
		/// is bound to that connection.
		/// </summary>
		public static Fascicoli_Testa_Collection GetByDataReader(SqlCommand cmd)
		{
			Fascicoli_Testa_Collection coll = new Fascicoli_Testa_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader reader = null;
			cmd.Connection = conn;
			conn.Open();
			bool primaRiga = true;

			try
			{
				reader = cmd.ExecuteReader();
				while (reader.Read())
				{
					// Only the first row is checked for a totaleRigheQuery column; when the query
					// has none, the cast or lookup throws and is ignored, leaving
					// TotaleRighePerPaginazione unchanged.
					if (primaRiga)
					{
						primaRiga = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)reader["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(reader));
				}
			}
			catch (SqlException sqlEx)
			{
				// Both catches rethrow as a plain Exception with the same message, keeping the
				// original as inner exception.
				throw new Exception(sqlEx.Message, sqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				// Reader and connection are closed on success and on failure.
				if (reader != null && !reader.IsClosed)
					reader.Close();
				conn.Close();
				conn.Dispose();
			}

			return coll;
		}

		/// <summary>
		/// Looks up one record by Codice through Fascicoli_Testa_Query and returns the first match,
		/// or null when there is none.
		/// </summary>
		public static Fascicoli_Testa GetByPk(object par_Codice)
		{
			Fascicoli_Testa_Query query = new Fascicoli_Testa_Query();
			query.AddWhereUguale("Codice", par_Codice);
			Fascicoli_Testa_Collection coll = query.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			return null;
		}

		#endregion

		#region Scrittura

		/// <summary>
		/// Binds all fifteen fields as parameters, a null field becoming DBNull, so the INSERT and
		/// UPDATE texts can share one parameter set.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter paramCodice;
			if (_Codice == null)
				paramCodice = new SqlParameter("@Codice", System.DBNull.Value);
			else
				paramCodice = new SqlParameter("@Codice", _Codice);
			paramCodice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramCodice);

			SqlParameter paramCodiceDitta;
			if (_CodiceDitta == null)
				paramCodiceDitta = new SqlParameter("@CodiceDitta", System.DBNull.Value);
			else
				paramCodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			paramCodiceDitta.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCodiceDitta);

			SqlParameter paramDescrizione;
			if (_Descrizione == null)
				paramDescrizione = new SqlParameter("@Descrizione", System.DBNull.Value);
			else
				paramDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			paramDescrizione.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramDescrizione);

			SqlParameter paramUtenteCreatore;
			if (_UtenteCreatore == null)
				paramUtenteCreatore = new SqlParameter("@UtenteCreatore", System.DBNull.Value);
			else
				paramUtenteCreatore = new SqlParameter("@UtenteCreatore", _UtenteCreatore);
			paramUtenteCreatore.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramUtenteCreatore);

			SqlParameter paramAutomatico;
			if (_Automatico == null)
				paramAutomatico = new SqlParameter("@Automatico", System.DBNull.Value);
			else
				paramAutomatico = new SqlParameter("@Automatico", _Automatico);
			paramAutomatico.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramAutomatico);

			SqlParameter paramTemporaneo;
			if (_Temporaneo == null)
				paramTemporaneo = new SqlParameter("@Temporaneo", System.DBNull.Value);
			else
				paramTemporaneo = new SqlParameter("@Temporaneo", _Temporaneo);
			paramTemporaneo.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramTemporaneo);

			SqlParameter paramDataApertura;
			if (_DataApertura == null)
				paramDataApertura = new SqlParameter("@DataApertura", System.DBNull.Value);
			else
				paramDataApertura = new SqlParameter("@DataApertura", _DataApertura);
			paramDataApertura.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataApertura);

			SqlParameter paramDataChiusura;
			if (_DataChiusura == null)
				paramDataChiusura = new SqlParameter("@DataChiusura", System.DBNull.Value);
			else
				paramDataChiusura = new SqlParameter("@DataChiusura", _DataChiusura);
			paramDataChiusura.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(paramDataChiusura);

			SqlParameter paramNote;
			if (_Note == null)
				paramNote = new SqlParameter("@Note", System.DBNull.Value);
			else
				paramNote = new SqlParameter("@Note", _Note);
			paramNote.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramNote);

			SqlParameter paramRiferimento1;
			if (_Riferimento1 == null)
				paramRiferimento1 = new SqlParameter("@Riferimento1", System.DBNull.Value);
			else
				paramRiferimento1 = new SqlParameter("@Riferimento1", _Riferimento1);
			paramRiferimento1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramRiferimento1);

			SqlParameter paramRiferimento2;
			if (_Riferimento2 == null)
				paramRiferimento2 = new SqlParameter("@Riferimento2", System.DBNull.Value);
			else
				paramRiferimento2 = new SqlParameter("@Riferimento2", _Riferimento2);
			paramRiferimento2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramRiferimento2);

			SqlParameter paramRiferimento3;
			if (_Riferimento3 == null)
				paramRiferimento3 = new SqlParameter("@Riferimento3", System.DBNull.Value);
			else
				paramRiferimento3 = new SqlParameter("@Riferimento3", _Riferimento3);
			paramRiferimento3.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramRiferimento3);

			SqlParameter paramIdWorkFlow;
			if (_idWorkFlow == null)
				paramIdWorkFlow = new SqlParameter("@idWorkFlow", System.DBNull.Value);
			else
				paramIdWorkFlow = new SqlParameter("@idWorkFlow", _idWorkFlow);
			paramIdWorkFlow.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(paramIdWorkFlow);

			SqlParameter paramBlocco;
			if (_Blocco == null)
				paramBlocco = new SqlParameter("@Blocco", System.DBNull.Value);
			else
				paramBlocco = new SqlParameter("@Blocco", _Blocco);
			paramBlocco.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramBlocco);

			SqlParameter paramCompleto;
			if (_Completo == null)
				paramCompleto = new SqlParameter("@Completo", System.DBNull.Value);
			else
				paramCompleto = new SqlParameter("@Completo", _Completo);
			paramCompleto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(paramCompleto);
		}

		/// <summary>
		/// Verifica runs before the command is built, so an over-long field throws here and no
		/// command is returned.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Fascicoli_Testa(Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, DataChiusura, Note, Riferimento1, Riferimento2, Riferimento3, idWorkFlow, Blocco, Completo) " +
				"VALUES (@Codice, @CodiceDitta, @Descrizione, @UtenteCreatore, @Automatico, @Temporaneo, @DataApertura, @DataChiusura, @Note, @Riferimento1, @Riferimento2, @Riferimento3, @idWorkFlow, @Blocco, @Completo)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Updates every column except Codice, which selects the row; a Codice with no match
		/// changes nothing.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE Fascicoli_Testa SET CodiceDitta = @CodiceDitta,Descrizione = @Descrizione,UtenteCreatore = @UtenteCreatore," +
				"Automatico = @Automatico,Temporaneo = @Temporaneo,DataApertura = @DataApertura,DataChiusura = @DataChiusura,Note = @Note," +
				"Riferimento1 = @Riferimento1,Riferimento2 = @Riferimento2,Riferimento3 = @Riferimento3,idWorkFlow = @idWorkFlow," +
				"Blocco = @Blocco,Completo = @Completo WHERE Codice = @Codice";
			return cmd;
		}

		/// <summary>
		/// Returns the affected-row count reported by TnetSql.ExecuteNonQuery.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Instance form of the delete: removes only this record's head row, unlike DeleteCascate.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramField;

			if (_Codice == null)
				paramField = new SqlParameter("@Codice", System.DBNull.Value);
			else
				paramField = new SqlParameter("@Codice", _Codice);
			paramField.SqlDbType = SqlDbType.Int;

			cmd.Parameters.Add(paramField);
			cmd.CommandText = "DELETE Fascicoli_Testa WHERE Codice = @Codice";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Runs INSERT or UPDATE at once depending on IsNew.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Same choice as Save, but returns the command unexecuted so the caller can run it.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			return GetUpdateCommand();
		}

		#endregion

		#region Verifica

		/// <summary>
		/// Throws when a text field exceeds its column length; null and empty values always pass.
		/// For example a 101-character Descrizione throws, a 100-character one does not.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
				throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_UtenteCreatore) && _UtenteCreatore.Length > 50)
				throw new Exception("Campo UtenteCreatore: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Automatico) && _Automatico.Length > 1)
				throw new Exception("Campo Automatico: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Temporaneo) && _Temporaneo.Length > 1)
				throw new Exception("Campo Temporaneo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Note) && _Note.Length > 500)
				throw new Exception("Campo Note: la lunghezza eccede i 500 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Riferimento1) && _Riferimento1.Length > 100)
				throw new Exception("Campo Riferimento1: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Riferimento2) && _Riferimento2.Length > 100)
				throw new Exception("Campo Riferimento2: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Riferimento3) && _Riferimento3.Length > 100)
				throw new Exception("Campo Riferimento3: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Blocco) && _Blocco.Length > 1)
				throw new Exception("Campo Blocco: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Completo) && _Completo.Length > 1)
				throw new Exception("Campo Completo: la lunghezza eccede i 1 caratteri consentiti");
		}

		/// <summary>
		/// Returns the same length limits that Verifica enforces, so both must change together; -1
		/// for any other name, including Codice, idWorkFlow and the date fields.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "CodiceDitta")
				return 15;
			if (campo == "Descrizione")
				return 100;
			if (campo == "UtenteCreatore")
				return 50;
			if (campo == "Automatico")
				return 1;
			if (campo == "Temporaneo")
				return 1;
			if (campo == "Note")
				return 500;
			if (campo == "Riferimento1")
				return 100;
			if (campo == "Riferimento2")
				return 100;
			if (campo == "Riferimento3")
				return 100;
			if (campo == "Blocco")
				return 1;
			if (campo == "Completo")
				return 1;
			return -1;
		}

		#endregion

		/// <summary>
		/// Column names of the table as constants, matching the names read in GetByReaderRow.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string CodiceDitta = "CodiceDitta";
			public const string Descrizione = "Descrizione";
			public const string UtenteCreatore = "UtenteCreatore";
			public const string Automatico = "Automatico";
			public const string Temporaneo = "Temporaneo";
			public const string DataApertura = "DataApertura";
			public const string DataChiusura = "DataChiusura";
			public const string Note = "Note";
			public const string Riferimento1 = "Riferimento1";
			public const string Riferimento2 = "Riferimento2";
			public const string Riferimento3 = "Riferimento3";
			public const string idWorkFlow = "idWorkFlow";
			public const string Blocco = "Blocco";
			public const string Completo = "Completo";
		}

		/// <summary>
		/// Names of the string-formatted date properties; these are not table columns.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataApertura_Str = "DataApertura_Str";
			public const string DataChiusura_Str = "DataChiusura_Str";
		}

	}

}
