/*
 * Maps rows of AS_Lotti_Corpo to objects and back against SQL Server; each row is keyed by the
 * three integers CodLotto, CodCategoria and CodCampo and carries a one-character
 * RespintoDaSolrilin flag. Lookups by any part of the key build an AS_Lotti_Corpo_Query and pass
 * its command to GetByDataReader, which opens a connection and converts each row through
 * GetByReaderRow. Writes bind all four fields through AddParameters after Verifica checks the
 * flag; updates change only the flag, since the key locates the row. IsNew, true from
 * construction, chooses INSERT or UPDATE in Save, and Save clears it after an insert. A separate
 * method counts body rows through a hand-written join.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{	
	/// <summary> 
    /// Oggetto di tipo AS_Lotti_Corpo
    /// </summary> 
    public class AS_Lotti_Corpo : EntityGeneric
		{
        #region Fields

        //Colonne
        private int? _CodLotto;
        /// <summary>
        /// The key parts are nullable ints. A null part is bound as DBNull, so an update or delete
        /// with it matches no row.
        /// </summary>
        private int? _CodCategoria;
        private int? _CodCampo;		
        /// <summary>
        /// Verifica limits this to at most one character, and the constructor sets it to "N".
        /// </summary>
        private string _RespintoDaSolrilin;
		
        //Variabili di stato
        private bool _IsNew;
		
        #endregion

        #region Structs
        /// <summary>
        /// Column names used by the lookups and query filters. The three key names must match those
        /// in the UPDATE and DELETE WHERE clauses.
        /// </summary>
        public struct Columns
        {
       		public const string CodLotto = "CodLotto";
       		public const string CodCategoria = "CodCategoria";
       		public const string CodCampo = "CodCampo";
       		public const string RespintoDaSolrilin = "RespintoDaSolrilin"; 
        }
        #endregion
		
        #region Properties

        //Proprietà per le colonne
        public int? CodLotto 
            {
            get { return _CodLotto; }
            set { _CodLotto = value; }            
            }

        public int? CodCategoria 
            {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }            
            }

        public int? CodCampo 
            {
            get { return _CodCampo; }
            set { _CodCampo = value; }            
            }

        public string RespintoDaSolrilin 
            {
            get { return _RespintoDaSolrilin; }
            set { _RespintoDaSolrilin = value; }            
            }
		
        // Proprietà di stato
        public int NN_CodLotto
            {
            // A null key part is boxed to a null object, which Convert.ToInt32 turns into 0, so
            // unset values read as 0. The catch is a further fallback to 0.
            get
                {
                try
                    {
                    return Convert.ToInt32(_CodLotto);
                    }
                catch
                    {
                    return 0;
                    }
                }			
            }

        public int NN_CodCategoria
            {
            // Same rule for CodCategoria: null reads as 0.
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

        public int NN_CodCampo
            {
            // Same rule for CodCampo: null reads as 0.
            get
                {
                try
                    {
                    return Convert.ToInt32(_CodCampo);
                    }
                catch
                    {
                    return 0;
                    }
                }			
            }
		
        /// <summary>
        /// Save uses this flag to pick INSERT or UPDATE. Insert alone does not clear it; only Save
        /// does.
        /// </summary>
        public bool IsNew
            {
            get { return _IsNew; }
            set { _IsNew = value; }            
            }
		
        #endregion
		
        #region Constructors
        /// <summary>
        /// New rows start with the flag set to "N" rather than null, so an insert that never sets
        /// it writes "N". The key parts stay null until set.
        /// </summary>
        public AS_Lotti_Corpo()
            {
            _IsNew = true;
            _RespintoDaSolrilin = "N";
            }
        #endregion

        #region Methodss


        /// <summary>
        ///  Records dove Codice Categoria = par_CodCategoria
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetByCodCategoria(
			object par_CodCategoria
			)
            {
            // Returns every row of that category, across all lotti. With no match the collection
            // is empty, not null.
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodCategoria, par_CodCategoria);
            return query.GetCollection();
            }


        /// <summary>
        ///  Records dove Codice Lotto = par_CodLotto
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetByCodLotto(
			object par_CodLotto
			)
            {
            // Returns every body row of one lotto, across all categories and fields.
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodLotto, par_CodLotto);
            return query.GetCollection();
            }


        /// <summary>
        ///  Records dove Codice Categoria = par_CodCategoria AND Codice Campo = par_CodCampo
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetByCategoriaDocumento(
			object par_CodCategoria,
			object par_CodCampo
			)
            {
            // Both filters go on the same query, so a row must match both the category and the
            // field. The lotto is not fixed, so several rows can come back.
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodCategoria, par_CodCategoria);
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodCampo, par_CodCampo);
            return query.GetCollection();
            }

        /// <summary>
        ///  funzione per ritornare il numero di record del corpo documento legati a dei lotti con stato 'F'
        /// </summary>
        public static int GetNumDocAssociatiALottiDiUnaTipologiaImprontaInformatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf, int codTipoDocImpronta)
            {
            // Counts body rows whose header has Stato 'F' and matches the fiscal year, the company
            // code and the registry code. The header's document type must also map, through
            // AS_TipiDocumento_Testata, to the given codTipoDocImpronta. For example, three
            // matching headers with 4, 0 and 2 body rows give 6.
            SqlCommand cmdMyQuery = new SqlCommand(@"SELECT COUNT(*) 
            FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC 
                    ON L_TESTA.TipoDocumento = TIP_DOC.Codice 
                JOIN AS_Lotti_Corpo AS L_CORPO 
                    ON L_TESTA.Codice = L_CORPO.CodLotto 
            WHERE L_TESTA.AnnoImpostaImprontaInf=@annoFiscale
                 AND L_TESTA.CodiceDitta=@codiceDitta
                 AND L_TESTA.Stato='F' 
                 AND L_TESTA.CodiceAnagraficaDittaImprontaInf=@codAnagrafeDittaImprInf
                 AND TIP_DOC.TipoDocImprontaInf=@codTipoDocImpronta");


            // The year and the document type are bound as Int, and the two codes as VarChar.
            SqlParameter annoFiscaleSqlParam = new SqlParameter("@annoFiscale", annoFiscale);
            annoFiscaleSqlParam.SqlDbType = System.Data.SqlDbType.Int;
            cmdMyQuery.Parameters.Add(annoFiscaleSqlParam);

            SqlParameter codiceDittaSqlParam = new SqlParameter("@codiceDitta", codiceDitta);
            codiceDittaSqlParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmdMyQuery.Parameters.Add(codiceDittaSqlParam);

            SqlParameter codAnagrafeDittaImprInfSqlParam = new SqlParameter("@codAnagrafeDittaImprInf", codAnagrafeDittaImprInf);
            codAnagrafeDittaImprInfSqlParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmdMyQuery.Parameters.Add(codAnagrafeDittaImprInfSqlParam);

            SqlParameter codTipoDocImprontaSqlParam = new SqlParameter("@codTipoDocImpronta", codTipoDocImpronta);
            codTipoDocImprontaSqlParam.SqlDbType = System.Data.SqlDbType.Int;
            cmdMyQuery.Parameters.Add(codTipoDocImprontaSqlParam);

            DataTable resultDt = TnetSql.ExecuteReader(cmdMyQuery);

            // COUNT(*) without GROUP BY returns exactly one row, so Rows[0][0] holds the count
            // whenever a table comes back. A null table gives 0.
            if (resultDt != null)
                return Convert.ToInt32(resultDt.Rows[0][0]);
            else
                return 0;
            }


        /// <summary>
        /// Builds one entity from the reader's current row; a NULL column leaves the property null,
        /// except the flag, which then keeps the constructor's "N". The reader must expose all four
        /// columns, or its indexer throws.
        /// </summary>
        private static AS_Lotti_Corpo GetByReaderRow(SqlDataReader rd)
            {
            AS_Lotti_Corpo myEntity = new AS_Lotti_Corpo();

            if (rd["CodLotto"] != DBNull.Value)
                myEntity.CodLotto = Convert.ToInt32(rd["CodLotto"]);
            if (rd["CodCategoria"] != DBNull.Value)
                myEntity.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["CodCampo"] != DBNull.Value)
                myEntity.CodCampo = Convert.ToInt32(rd["CodCampo"]);
            if (rd["RespintoDaSolrilin"] != DBNull.Value)
                myEntity.RespintoDaSolrilin = Convert.ToString(rd["RespintoDaSolrilin"]);

            // Loaded rows already exist, so Save on them runs UPDATE.
            myEntity.IsNew = false;

            return myEntity;
            }

        /// <summary>
        /// A non-empty ordering must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case,
        /// before it is appended after ORDER BY; otherwise an ArgumentException is thrown. Null or
        /// empty input is returned unchanged.
        /// </summary>
        private static string CheckColsOrder(string colsOrder)
            {
            if (!string.IsNullOrEmpty(colsOrder) && !Regex.IsMatch(colsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return colsOrder;
            }

        /// <summary>
        /// Returns every row with no filter and no ORDER BY.
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetAllCollection()
            {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Lotti_Corpo "));
            }

        public static AS_Lotti_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
            {
            // The ordering is validated before the SQL text is built, so a bad value fails before
            // a connection opens.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Lotti_Corpo ORDER BY " + CheckColsOrder(ColsOrder) + " "));
            }

        public static DataTable GetAllDatatable()
            {
            // Returns the same rows as a DataTable through TnetSql, without building entities.
            return TnetSql.ExecuteReader("SELECT * FROM AS_Lotti_Corpo");
            }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
            {
            return TnetSql.ExecuteReader("SELECT * FROM AS_Lotti_Corpo ORDER BY " + CheckColsOrder(ColsOrder) + " ");
            }

        /// <summary>
        /// Runs the command on a new connection from TnetSql.ConnectionString, replacing the
        /// command's own Connection, and maps each row. An empty result gives an empty collection.
        /// </summary>
        public static AS_Lotti_Corpo_Collection GetByDataReader(SqlCommand cmd)
            {
            AS_Lotti_Corpo_Collection myEntityCollection = new AS_Lotti_Corpo_Collection();
            SqlConnection myConnection = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = myConnection;
            myConnection.Open();
            bool first = true;
            try
                {
                 rd = cmd.ExecuteReader();
                
                 while (rd.Read())
                    {
                    if (first)
                        {
                        first = false;
                        try
                            {
                            // Only the first row is probed for a totaleRigheQuery total for
                            // paging. A missing or non-int column is swallowed, and the total
                            // stays 0.
                            myEntityCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                            }
                        catch
                            {
                            }

                        }
                    myEntityCollection.Add(GetByReaderRow(rd));
                    }
                
                return myEntityCollection;
                }
            catch (SqlException ex)
                {
                // Errors are rethrown as plain Exception with the original as InnerException.
                throw new Exception(ex.Message, ex);
                }
            catch (Exception ex)
                {
                throw new Exception(ex.Message, ex);
                }
            finally
                {
                // The reader and connection are released whether reading finished or threw.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                myConnection.Close();
                myConnection.Dispose();              
                }
            }


        /// <summary>
        ///  Chiave Primaria
        /// </summary>
        public static AS_Lotti_Corpo GetByPk(
			object par_CodLotto,
			object par_CodCategoria,
			object par_CodCampo
			)
            {
            // All three key parts are filtered together, so at most one row is expected. The first
            // match is returned, or null when none matches.
            AS_Lotti_Corpo_Query query = new AS_Lotti_Corpo_Query();
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodLotto, par_CodLotto);
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodCategoria, par_CodCategoria);
            query.AddWhereUguale(AS_Lotti_Corpo.Columns.CodCampo, par_CodCampo);
			

            AS_Lotti_Corpo_Collection coll = query.GetCollection();
            if(coll.Count > 0)
                return coll[0];
            else
                return null;
            }

		/// <summary>
		/// Binds all four fields with explicit SQL types, the flag as VarChar. A null field becomes
		/// DBNull.Value. The DELETE command builds its own key-only list instead.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
            {
			
            SqlParameter paramCodLotto;
            if (_CodLotto == null)
                {
                paramCodLotto = new SqlParameter("@CodLotto", DBNull.Value );
                }
            else
                {
                paramCodLotto = new SqlParameter("@CodLotto", _CodLotto );
                }
            paramCodLotto.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodLotto);

            SqlParameter paramCodCategoria;
            if (_CodCategoria == null)
                {
                paramCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value );
                }
            else
                {
                paramCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria );
                }
            paramCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodCategoria);

            SqlParameter paramCodCampo;
            if (_CodCampo == null)
                {
                paramCodCampo = new SqlParameter("@CodCampo", DBNull.Value );
                }
            else
                {
                paramCodCampo = new SqlParameter("@CodCampo", _CodCampo );
                }
            paramCodCampo.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(paramCodCampo);

            SqlParameter paramRespintoDaSolrilin;
            if (_RespintoDaSolrilin == null)
                {
                paramRespintoDaSolrilin = new SqlParameter("@RespintoDaSolrilin", DBNull.Value );
                }
            else
                {
                paramRespintoDaSolrilin = new SqlParameter("@RespintoDaSolrilin", _RespintoDaSolrilin );
                }
            paramRespintoDaSolrilin.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(paramRespintoDaSolrilin);
			
            } 
			
		
        /// <summary>
        /// The key is supplied by the caller rather than generated, so all three parts are written
        /// as set. No identity is read back.
        /// </summary>
        public SqlCommand GetInsertCommand()
            {
            Verifica();
            SqlCommand myCommand = new SqlCommand();
            AddParameters(myCommand);
            myCommand.CommandText = "INSERT INTO AS_Lotti_Corpo(CodLotto, CodCategoria, CodCampo, RespintoDaSolrilin) "
                                    + "VALUES (@CodLotto, @CodCategoria, @CodCampo, @RespintoDaSolrilin)";
            return myCommand;
            }

        public int Insert()
            {
            SqlCommand command = this.GetInsertCommand();
            // Returns the affected row count and leaves IsNew true. Calling Insert directly and
            // then Save therefore attempts a second insert.
            return TnetSql.ExecuteNonQuery(command);
            }

        /// <summary>
        /// Only the flag is written; the three key parameters locate the row. Changing a key
        /// property and then updating therefore targets a different row instead of changing this
        /// row's key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
            {
            Verifica();
            SqlCommand myCommand = new SqlCommand();
            AddParameters(myCommand);
            myCommand.CommandText = "UPDATE AS_Lotti_Corpo SET "
			                        + "RespintoDaSolrilin = @RespintoDaSolrilin "
                                    + "WHERE CodLotto = @CodLotto AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo "
                                    ;
            return myCommand;
            }

        public int Update()
            {
            SqlCommand command = this.GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(command);
            }

        /// <summary>
        /// Binds only the three key parts, each as Int, because the DELETE filters on them alone.
        /// Verifica is not run.
        /// </summary>
        public SqlCommand GetDeleteCommand()
            {
            SqlCommand myCommand = new SqlCommand();
            SqlParameter paramCodLotto;
            if (_CodLotto == null)
                {
                paramCodLotto = new SqlParameter("@CodLotto", DBNull.Value );
                }
            else
                {
                paramCodLotto = new SqlParameter("@CodLotto", _CodLotto );
                }
            paramCodLotto.SqlDbType = System.Data.SqlDbType.Int;
            myCommand.Parameters.Add(paramCodLotto);
            SqlParameter paramCodCategoria;
            if (_CodCategoria == null)
                {
                paramCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value );
                }
            else
                {
                paramCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria );
                }
            paramCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
            myCommand.Parameters.Add(paramCodCategoria);
            SqlParameter paramCodCampo;
            if (_CodCampo == null)
                {
                paramCodCampo = new SqlParameter("@CodCampo", DBNull.Value );
                }
            else
                {
                paramCodCampo = new SqlParameter("@CodCampo", _CodCampo );
                }
            paramCodCampo.SqlDbType = System.Data.SqlDbType.Int;
            myCommand.Parameters.Add(paramCodCampo);
            myCommand.CommandText = "DELETE AS_Lotti_Corpo "
                                    + "WHERE CodLotto = @CodLotto AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo "
                                    ;
            return myCommand;
            }

        public int Delete()
            {
            SqlCommand command = this.GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(command);
            }

        /// <summary>
        /// Inserts when IsNew is true, otherwise updates the flag of the row with this key.
        /// </summary>
        public void Save()
            {
            if (IsNew)
                {
                Insert();
                // Needed here because Insert does not clear IsNew itself, so a later Save updates
                // instead of inserting again.
                IsNew = false;
                }
            else
                {
                Update();
                }
            }
        /// <summary>
        /// Returns the command Save would run, without executing it. Running it elsewhere leaves
        /// IsNew unchanged, so the flag still reflects the object's state before that insert.
        /// </summary>
        public SqlCommand GetSaveCommand()
            {
            if (IsNew)
                {
                    return this.GetInsertCommand();
                }
            else
                {
                    return this.GetUpdateCommand();
                }
            }

        /// <summary>
        /// RespintoDaSolrilin may hold at most one character: "N" passes, while "NO" throws. Null
        /// or empty passes, and the key parts are not checked.
        /// </summary>
        private void Verifica()
            {
            if (!string.IsNullOrEmpty(_RespintoDaSolrilin) && _RespintoDaSolrilin.Length > 1)
                throw new Exception("Campo RespintoDaSolrilin: la lunghezza eccede i 1 caratteri consentiti");
            }
        #endregion
        }
}
