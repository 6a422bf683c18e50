/*
 * Maps the ProtocolloTipo table, keyed by Tipo with a Descrizione column, to ProtocolloTipo
 * objects, using the same pattern as Protocollo. GetByDataReader loads rows with its own
 * connection and marks them IsNew = false. Write commands run Verifica, then AddParameters. Save
 * switches from INSERT to UPDATE after the first insert. ProtocolloTipo_Query collects filters and
 * reads through GetByDataReader, and the file also declares an empty ProtocolloTipo_Validation
 * class.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;



namespace DB
{
    /// <summary>
    /// Summary description for Business Object The Nested Card Data for mapping ProtocolloTipo
    /// </summary>
public class ProtocolloTipo_Validation
{
    public ProtocolloTipo_Validation()
    {}
}

	public class ProtocolloTipo : EntityGeneric
	{
		private String _Tipo;
        public String Tipo
		{
            get { return _Tipo; }
            set { _Tipo = value; }
        }
		private String _Descrizione;
        public String Descrizione
		{
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        /// <summary>
        /// True for constructed objects. GetByReaderRow clears it on load, and Save clears it after
        /// an INSERT.
        /// </summary>
        private Boolean _IsNew;
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
		
		// COSTRUTTORE
		public ProtocolloTipo()
		{
			_IsNew = true;
		}
		
		// PER RESTITUIRE UN OGGETTO DA UNA RIGA RESTITUITA DA UNA READER
		private static ProtocolloTipo GetByReaderRow(SqlDataReader rd)
		{
		    // DBNull columns are skipped and leave the property null. Both Tipo and Descrizione
		    // must be present in the reader.
		    ProtocolloTipo tmp = new ProtocolloTipo();
			if (rd["Tipo"] != DBNull.Value)
			{
				tmp.Tipo = Convert.ToString(rd["Tipo"]);
			}
			if (rd["Descrizione"] != DBNull.Value)
			{
				tmp.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			tmp.IsNew = false;
            return tmp;
		}

        // CONSENTE SOLO NOMI DI COLONNA, SPAZI, VIRGOLE E PARENTESI QUADRE NELL'ORDINAMENTO
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null or empty order string passes unchecked. Any other string must match
            // TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, or an ArgumentException is thrown.
            if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido");
            }
            return ColsOrder;
        }

        // PER RESTITUIRE TUTTI GLI OGGETTI
        // NON UTILIZZARE SE LA TABELLA HA MOLTISSIMI RECORD
		public static ProtocolloTipo_Collection GetAllCollection()
        {            
		    return GetByDataReader(new SqlCommand("SELECT * FROM ProtocolloTipo "));
        }

		public static ProtocolloTipo_Collection GetAllCollection_Ord(string ColsOrder) 
        {            
			return GetByDataReader(new SqlCommand("SELECT * FROM ProtocolloTipo ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns plain rows through TnetSql instead of entity objects.
            return TnetSql.ExecuteReader("SELECT * FROM ProtocolloTipo");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM ProtocolloTipo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

	   // PER RESTITUIRE UN ARRAYLIST DI OGGETTI DA DATAREADER
	   // USATO DA GetAllCollection e dalla Query
       public static ProtocolloTipo_Collection GetByDataReader(SqlCommand cmd)
       {
           // Replaces cmd's connection with a new one and closes the reader and connection in
           // finally. Read errors are rethrown wrapped, with the original exception as
           // InnerException.
           ProtocolloTipo_Collection tmpList = new ProtocolloTipo_Collection();
           SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
           SqlDataReader reader = null;
           cmd.Connection = conn;
           conn.Open();
           bool primaRigaLetta = true;
           try
           {
               reader = cmd.ExecuteReader();
               while (reader.Read())
               {
                   if (primaRigaLetta)
                   {
                       primaRigaLetta = false;
                       try
                       {
                           // Only the first row is probed for totaleRigheQuery. If that column is
                           // absent, the exception is swallowed and the total stays 0.
                           tmpList.TotaleRighePerPaginazione = (int)reader["totaleRigheQuery"];
                       }
                       catch { }
                   }
                   tmpList.Add(GetByReaderRow(reader));
               }
           }
           catch (SqlException ex)
           {
               throw new Exception(ex.Message, ex);
           }
           catch (Exception ex)
           {
               throw new Exception(ex.Message, ex);
           }
           finally
           {
               if (reader != null && !reader.IsClosed) { reader.Close(); }
               conn.Close();
               conn.Dispose();
           }
           return tmpList;
       }

       /// <summary>
       /// Tipo is the key here. Returns the first matching row or null.
       /// </summary>
       public static ProtocolloTipo GetByPk( object par_Tipo)
       {


           ProtocolloTipo_Query qry = new ProtocolloTipo_Query();

           qry.AddWhereUguale(Columns.Tipo,par_Tipo);

           ProtocolloTipo_Collection rec = qry.GetCollection();

           if (rec.Count > 0) { return rec[0]; }
           return null;
       }
       
		
		/// <summary>
		/// Null fields go out as DBNull.Value with an explicit NVarChar type. The parameter names
		/// match both the INSERT and the UPDATE text.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{

            SqlParameter par_Tipo;
            if (_Tipo == null)
            {
                par_Tipo = new SqlParameter("@Tipo", System.DBNull.Value);
            }
            else
            {
                par_Tipo = new SqlParameter("@Tipo", _Tipo);
            }
            par_Tipo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Tipo);

            SqlParameter par_Descrizione;
            if (_Descrizione == null)
            {
                par_Descrizione = new SqlParameter("@Descrizione", System.DBNull.Value);
            }
            else
            {
                par_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
            }
            par_Descrizione.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Descrizione);
		}

		public SqlCommand GetInsertCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();	
						
			AddParameters(cmd);

			cmd.CommandText = "INSERT INTO ProtocolloTipo" +
						"(Tipo, Descrizione) " +
					"VALUES " +
						"(@Tipo, @Descrizione)";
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

			// Only Descrizione is written, and Tipo selects the row, so changing an object's Tipo
			// and saving updates the row that has the new Tipo, not the old one.
			cmd.CommandText = "UPDATE ProtocolloTipo SET " +
									"Descrizione = @Descrizione " + 
									"WHERE Tipo = @Tipo";

			return cmd;
		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		public SqlCommand GetDeleteCommand()
		{
			// Delete sends only the Tipo parameter and skips Verifica.
			SqlCommand cmd = new SqlCommand();
			SqlParameter par_Tipo;
			if (_Tipo == null)
			{
				par_Tipo = new SqlParameter("@Tipo", System.DBNull.Value);
			}
			else
			{
				par_Tipo = new SqlParameter("@Tipo", _Tipo);
			}
			par_Tipo.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Tipo);			
			cmd.CommandText = "DELETE ProtocolloTipo WHERE Tipo = @Tipo";
			
			return cmd;
        }
		
		public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        
        public void Save()
		{
			if(IsNew)
			{
				Insert();
				// Clearing the flag makes a second Save on the same object issue an UPDATE. For
				// example, Save() inserts and the next Save() updates Descrizione.
				_IsNew = false;
			}
			else
			{
				Update();
			}
		}

		public SqlCommand GetSaveCommand()
		{
			// Picks the command from IsNew as Save does, but leaves the flag unchanged and
			// executes nothing.
			if(IsNew)
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		
		private void Verifica()
        {

            // Both strings are limited to 50 characters. Null or empty values pass, and a
            // 51-character Descrizione throws before any command is built.
            if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50)
            {
                throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 50)
            {
                throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
            }
		}

        /// <summary>
        /// Mirrors the Verifica limits. The match is exact, so any other name returns -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Tipo") { return 50; }
            if (campo == "Descrizione") { return 50; }
            
            return -1;
        }

        // COSTANTI PER LE COLONNE, DA UTILIZZARE PREFERIBILMENTE
		public partial struct Columns
		{
			public const string Tipo = "Tipo";
			public const string Descrizione = "Descrizione";
		}
	}
	[Serializable]
    public partial class ProtocolloTipo_Collection : System.Collections.Generic.List<ProtocolloTipo>
    {
         /// <summary>
         /// Set by GetByDataReader from the first row's totaleRigheQuery column, and 0 when that
         /// column is absent.
         /// </summary>
         private int _totaleRighePerPaginazione;
         public int TotaleRighePerPaginazione
         {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
         }
    }

/// <summary>
/// DA UTILIZZARE SEMPRE PER LE LETTURE MULTIPLE SULLA TABELLA ProtocolloTipo 
/// </summary>
    public class ProtocolloTipo_Query : EntityQuery
    {

        public ProtocolloTipo_Query()
        {

            // Wraps the table in a derived table with the same alias, as Protocollo_Query does.
            this.select = "SELECT * FROM (SELECT * FROM ProtocolloTipo) AS ProtocolloTipo";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM ProtocolloTipo) AS ProtocolloTipo";
            EntityQuery_ColumnSqlDbType sqltypes = new EntityQuery_ColumnSqlDbType();
            sqltypes.Add("Tipo", SqlDbType.NVarChar);
            sqltypes.Add("Descrizione", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = sqltypes;
        }
        /// <summary>
        /// Runs the filtered command through ProtocolloTipo.GetByDataReader, which owns the
        /// connection.
        /// </summary>
        public ProtocolloTipo_Collection GetCollection()
        {
            SqlCommand cmd = this.GetSqlCommand();
		    return ProtocolloTipo.GetByDataReader(cmd);
        }

        /// <summary>
        /// The page total, when returned, ends up in TotaleRighePerPaginazione.
        /// </summary>
        public ProtocolloTipo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            SqlCommand cmd = this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia);
            return ProtocolloTipo.GetByDataReader(cmd);
        }
    }
}
