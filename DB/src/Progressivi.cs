/*
 * Hands out and stores per-type counters in the Progressivi table, keyed by a short type code
 * (Tipologia) plus, for row-level types, a numeric Codice. TrovaProgressivo maps an enum value to
 * a type code and sends one batch that increments the counter and reads it back. When no positive
 * value comes back, it reloads the row only to choose an error message. The instance members map
 * one row: GetByReaderRow fills an entity from a reader, AddParameters binds its fields, and
 * Insert, Update, Delete and Save build the matching command and pass it to TnetSql.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using Utility;
using static Utility.ClsStrutture;
namespace DB
{
     	/// <summary>
	/// Progressivi
	/// </summary> 
    public class Progressivi: EntityGeneric 
    { 
        #region T-SQL Codes

        /// <summary>
        /// Builds a delete for the counter of one category or table row without running it. Only
        /// RigaCategoria and RigaTabella map to a type code; any other enum value leaves tipoPrg
        /// empty.
        /// </summary>
        public static SqlCommand EliminaProgressivo(enumTipologiaProgressivo enumTipologiaProgressivo, int codice)
        {
            string tipoPrg = string.Empty;

            if (enumTipologiaProgressivo == enumTipologiaProgressivo.RigaCategoria)
                tipoPrg = "RC"; // Riga Categoria
            else if (enumTipologiaProgressivo == enumTipologiaProgressivo.RigaTabella)
                tipoPrg = "RT"; // Riga Tabella

            // The values are concatenated into the text: RigaTabella with codice 7 gives DELETE
            // FROM Progressivi WHERE Tipologia='RT' AND Codice=7.
            return new SqlCommand("DELETE FROM Progressivi WHERE Tipologia='" + tipoPrg + "' AND Codice=" + codice);
        }

        /// <summary>
        /// Returns the first row of the query's collection whose Tipologia equals the argument, or
        /// null when there is none.
        /// </summary>
        public static Progressivi GetByTipologia(object par_Tipologia)
        {
            Progressivi_Query qry =new Progressivi_Query         ();
            qry.AddWhereUguale("Tipologia", par_Tipologia);

            Progressivi_Collection coll = qry.GetCollection();

            if(coll.Count >0)
                return coll[0];

            return null;
        
        }
        #endregion
        /// <summary>
        /// Returns true with the incremented counter in iProgressivo only when the batch yields a
        /// positive integer. Otherwise it returns false, with errore set to a not-found message or
        /// to the exception text. The out values are assigned first, so every exit leaves them
        /// defined.
        /// </summary>
        public static bool TrovaProgressivo(enumTipologiaProgressivo tipoProgressivo, int? codice, out int iProgressivo, out string errore)
        {
            iProgressivo = 0;
            errore = string.Empty;
            // Extra T-SQL placed in front of the main batch; only the RigaCategoria case fills it.
            string aggiuntaDinamica = "";
            try
            {
                string tipo = string.Empty;
                // gestisce le righe tabella di base
                switch (tipoProgressivo)
                {
                    case enumTipologiaProgressivo.Tabelle:
                        tipo = "T"; // Tabelle
                        break;
                    case enumTipologiaProgressivo.RigaTabella:
                        tipo = "RT"; // Riga Tabella
                        break;
                    case enumTipologiaProgressivo.Categoria:
                        tipo = "C"; // Categoria
                        break;
                    case enumTipologiaProgressivo.RigaCategoria:
                        tipo = "RC"; // Riga Categoria
                        // For RigaCategoria the batch first creates a missing RC row. It reads
                        // Descrizione from testataprospettiva for that code and brackets 'P_' plus
                        // that description as a table name. It then inserts that table's highest
                        // idcampo, or 0 when the table is empty, as the starting counter.
                        // codice.Value throws when codice is null, and the catch below turns that
                        // into errore.
                        aggiuntaDinamica = " declare @codCategoria INT  set @codCategoria = " + codice.Value.ToString() +
                                " IF NOT EXISTS(select * from progressivi where Tipologia = 'RC' and codice = @codCategoria)" +
                                "    begin" +
                                "      declare @nomeCategoria VARCHAR(500)" +
                                "      SELECT  @nomeCategoria = QUOTENAME('P_' + Descrizione) FROM testataprospettiva  WHERE  codice = @codCategoria" +
                                "      declare @sql_ins VARCHAR(MAX) " +
                                "      set @sql_ins='insert into progressivi(tipologia,codice,progressivo)SELECT ''RC'','+ CAST(@codCategoria AS varchar(10))  +',isnull (Max(idcampo),0) from '+@nomeCategoria" +
                                "      EXEC(@sql_ins)" +
                                "    End" + Environment.NewLine;
                        break;
                    case enumTipologiaProgressivo.Folder:
                        tipo = "F"; // Folder
                        break;
                    case enumTipologiaProgressivo.ArchiviMappatura:
                        tipo = "B"; // Archivi Mappatura
                        break;
                    case enumTipologiaProgressivo.CodLotto:
                        tipo = "L"; // CDL
                        break;
                }

                // Only row-level types filter on codice; every other type has one counter per type
                // code.
                bool specifico = false;
                if (tipoProgressivo == enumTipologiaProgressivo.RigaCategoria || tipoProgressivo == enumTipologiaProgressivo.RigaTabella)
                    specifico = true;

                // RigaTabella with codice 12 gives where  Tipologia='RT' and codice=12, while
                // Tabelle gives just where  Tipologia='T'.
                string add = "where  Tipologia='" + tipo + "'";
                if (specifico)
                    add += " and codice=" + codice ;

                // If the row exists, the same command increments it and then selects it, so the
                // value read is the one after the increment: a stored 41 comes back as 42. If the
                // row does not exist, the batch returns -1 from one row of progressivi, or no rows
                // when the table is empty. The check below treats both outcomes as failure.
                DataTable dt = TnetSql.ExcuteTransactionDataReader(new SqlCommand(
                 aggiuntaDinamica +
                               " IF EXISTS (select * from progressivi " + add + " ) " +
                                                "begin " +
                                                "  update progressivi set progressivo=progressivo+1 " + add +
                                                "  select progressivo from progressivi "
                                + add + " end " +
                                          " else " +
                                                "begin " +
                                                " select top 1 -1  as progressivo from progressivi " +
                                                " end "));


                // Success needs a value that parses as an int and is greater than zero. A -1, a 0,
                // an unparsable value or no rows all fall through. On failure iProgressivo keeps
                // whatever TryParse wrote, for example -1 or 0.
                if (dt != null && dt.Rows.Count > 0)
                    if (int.TryParse(dt.Rows[0]["progressivo"].ToString(), out iProgressivo) && iProgressivo > 0)
                        return true;


                // The row is loaded again only to pick a message. If it exists, for instance with
                // a non-positive value, errore stays empty and the method still returns false.
                Progressivi entity = null;
                if (tipoProgressivo == enumTipologiaProgressivo.RigaCategoria || tipoProgressivo == enumTipologiaProgressivo.RigaTabella)
                    entity = Progressivi.GetByPk(tipo, codice);
                else
                    entity = Progressivi.GetByTipologia(tipo);

                // A missing row selects a message for each listed type; an enum value not listed
                // here leaves errore empty.
                if (entity == null)
                    switch (tipoProgressivo)
                    {
                        case enumTipologiaProgressivo.Tabelle:
                            errore = "Il progressivo per le tabelle di base non è stato inizializzato!";
                            break;
                        case enumTipologiaProgressivo.RigaTabella:
                            errore = "Il progressivo per i record tabella di base non esiste. La categoria potrebbe essere stata cancellata dal sistema!";
                            break;
                        case enumTipologiaProgressivo.Categoria:
                            errore = "Il progressivo per le categorie non è stato inizializzato!";
                            break;
                        case enumTipologiaProgressivo.RigaCategoria:
                            errore = "Il progressivo per i record categoria non esiste. La categoria potrebbe essere stata cancellata dal sistema!";
                            break;
                        case enumTipologiaProgressivo.Folder:
                            errore = "Il progressivo per i fascicoli non è stato inizializzato!";
                            break;
                        case enumTipologiaProgressivo.ArchiviMappatura:
                            errore = "Il progressivo per la tabella di mappatura file archiviati da gestionale non è stato inizializzato!";
                            break;
                        case enumTipologiaProgressivo.CodLotto:
                            errore = "Il progressivo per il codice lotto non è stato inizializzato!";
                            break;
                    }

                return false;
            }
            catch (Exception ex)
            {
                // ex.ToString() includes the exception type, message and stack trace, and the
                // whole text goes into errore.
                errore = "Si è verificata la seguente eccezione nella routine di ricerca progressivo: " + ex.ToString();
                return false;
            }

        }

	#region Properties Members
        
        	/// <summary>
        	/// Together with Codice, forms the row key. Verifica rejects values longer than two
        	/// characters before an insert or update.
        	/// </summary>
        	private string _Tipologia;
	public string Tipologia
	{ 
		get { return _Tipologia; }
		set { _Tipologia = value;}
	}

        	/// <summary>
        	/// Null for counters that have one row per type code. Row-level counters store the
        	/// category or table code here.
        	/// </summary>
        	private int? _Codice;
	public int? Codice
	{ 
		get { return _Codice; }
		set { _Codice = value;}
	}

        	/// <summary>
        	/// Holds the last number handed out. TrovaProgressivo increments it in SQL, not through
        	/// this property.
        	/// </summary>
        	private int? _Progressivo;
	public int? Progressivo
	{ 
		get { return _Progressivo; }
		set { _Progressivo = value;}
	}

        /// <summary>
        /// Ritorna il campo Codice. N.N. sta per not null
        /// </summary>
        public int NN_Codice
        {
            get 
            {
                try
                {
                // A null Codice converts to 0, so a null and an explicit 0 read the same here.
                return Convert.ToInt32(_Codice);
                }
                catch { }
                return 0;
            }
        }

        /// <summary>
        /// Ritorna il campo Progressivo. N.N. sta per not null
        /// </summary>
        public int NN_Progressivo
        {
            get
            {
                try
                {
                    // As with NN_Codice, a null Progressivo converts to 0.
                    return Convert.ToInt32(_Progressivo);
                }
                catch { }
                return 0;
            }
        }
        #endregion

        /// <summary>
        /// Decides between Insert and Update in Save and GetSaveCommand. The constructor sets it
        /// true and GetByReaderRow sets it false.
        /// </summary>
        private bool _IsNew;
        /// <summary>
        /// Indica se l'entità corrente è nuova, solo in memoria o è pre-esistente nel DB
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public Progressivi()
        {
            _IsNew = true;
            // A new entity starts with Progressivo 0, so an insert that never sets it stores 0,
            // not NULL. Tipologia and Codice stay null.
            _Progressivo = 0;
        }

        /// <summary>
        /// Copies only the columns that are not DBNull, so a NULL column keeps the constructor
        /// default. The reader must expose all three column names, or the indexer throws.
        /// </summary>
        private static Progressivi GetByReaderRow(SqlDataReader rd)
        {
            Progressivi entity = new Progressivi();
            
                if (rd["Tipologia"] != DBNull.Value) 
	                entity.Tipologia =Convert.ToString(rd["Tipologia"]);
                if (rd["Codice"] != DBNull.Value) 
	                entity.Codice =Convert.ToInt32(rd["Codice"]);
                if (rd["Progressivo"] != DBNull.Value) 
	                entity.Progressivo =Convert.ToInt32(rd["Progressivo"]);
        		
            entity.IsNew = false;
            return entity;
		
        }

        /// <summary>
        /// Esegue una Select ed estrae tutte le righe. Attenzione: se ci sono molte righe saranno riportate tutte, vedi le altre funzioni che consentono la paginazione dei risultati
        /// </summary>
        /// <returns></returns>
        public static Progressivi_Collection GetAllCollection()
        {
            // Goes through GetByDataReader; without a totaleRigheQuery column the collection's
            // pagination total is left untouched.
            SqlCommand cmd = new SqlCommand("SELECT * FROM Progressivi ");

            return GetByDataReader(cmd);
        }

        public static Progressivi_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is inserted verbatim after ORDER BY, so it must be a valid column list
            // such as "Tipologia, Codice".
            SqlCommand cmd = new SqlCommand(@"SELECT * FROM Progressivi ORDER BY " + ColsOrder + " ");

            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Esegue una Select ed estrae tutti i record del dataset
        /// </summary>
        /// <returns></returns>
        public static DataTable GetAllDatatable()
        {
            // Returns raw rows through TnetSql instead of Progressivi entities.
            return TnetSql.ExecuteReader("SELECT * FROM Progressivi");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader(@"SELECT * FROM Progressivi ORDER BY " + ColsOrder + " ");
        }

        /// <summary>
        /// Restituisce una collection eseguendo il comando specificato
        /// </summary>
        /// <param name="cmd"></param>
        /// <returns></returns>
        public static Progressivi_Collection GetByDataReader(SqlCommand cmd)
        {
            // Assigns its own connection to cmd, replacing any connection set earlier, and opens
            // it before the try block starts.
            Progressivi_Collection collection = new Progressivi_Collection();
            SqlDataReader rd = null;
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = cn;
            cn.Open();

            // Only the first row is checked for totaleRigheQuery. A missing column or an
            // incompatible value is swallowed, so plain SELECT * commands still load.
            bool primaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (primaRiga)
                    {
                        primaRiga = false;
                        // il totale per la pg lo mettiamo solo in prima riga
                        try {
                            // The (int) unbox succeeds only for an int column; a bigint value
                            // throws here and is ignored by the empty catch.
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; 
                        } catch { }
                    }
                    collection.Add(GetByReaderRow(rd));
                }

            }
            catch (SqlException SqlExc)
            {
                // Both catches rethrow a plain Exception with the original kept as InnerException,
                // so callers must inspect InnerException to tell SQL errors apart.
                throw new Exception(SqlExc.Message, SqlExc);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }

            finally
            {
                // The finally block closes the reader and the connection whether reading succeeded
                // or threw.
                if (rd != null && !rd.IsClosed)
                    rd.Close();    //Qui chiudo la variabile DataReader che contiene eventualmente dati
                cn.Close();     //Qui chiudo la connessione. È obbligatorio chiudere la conessione 
                cn.Dispose();     //e rilasciare le risorse. Se non lo fate alla fine delle request la connessione rimane appesa e non
                // viene chiusa. Su un sito molto trafficato rischiate di esaurire le connessioni disponibili essendo il
                //connections' pool di IIS fisso a 100 connessioni
            }

            return collection;
        }

        /// <summary>
        /// Cerca nel database e resistuisce l'elemento corrispondente alla primary key
        /// </summary>
        public static Progressivi GetByPk(object par_Tipologia, object par_Codice)
        {
            // Both key parts must match; returns the first row of the collection, or null.
            Progressivi_Query qry = new Progressivi_Query();
            qry.AddWhereUguale("Tipologia", par_Tipologia);
            qry.AddWhereUguale("Codice", par_Codice);
            Progressivi_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll[0];

            return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
        	SqlParameter paramTipologia;
        	if(_Tipologia == null)
	            paramTipologia = new SqlParameter("@Tipologia",DBNull.Value );
	        else
	            paramTipologia =new SqlParameter("@Tipologia",_Tipologia );
        	paramTipologia.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(paramTipologia);        	SqlParameter paramCodice;
        	if(!_Codice.HasValue)
	            paramCodice = new SqlParameter("@Codice", DBNull.Value);
	        else
	            paramCodice = new SqlParameter("@Codice",_Codice );
        	paramCodice.SqlDbType = SqlDbType.Int;
	        cmd.Parameters.Add(paramCodice);        	SqlParameter paramProgressivo;
        	if(!_Progressivo.HasValue)
	            paramProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
	        else
	            paramProgressivo = new SqlParameter("@Progressivo",_Progressivo );
        	paramProgressivo.SqlDbType = SqlDbType.Int;
	        cmd.Parameters.Add(paramProgressivo);        	    }

        /// <summary>
        /// Restituisce il comando di inserimento del record corrente
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			// Throws before any command is built when Tipologia is longer than two characters.
			Verifica();

			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);            
            // The command has no connection; Insert hands it to TnetSql.ExecuteNonQuery.
            cmd.CommandText = "INSERT INTO Progressivi(Tipologia, Codice, Progressivo) VALUES (@Tipologia, @Codice, @Progressivo)";    
            return cmd;
        }

        /// <summary>
        /// Inserisce questo record nel database
        /// </summary>
        public int Insert()
        {
            // Passes through the value returned by TnetSql.ExecuteNonQuery.
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Restituisce il comando di update per il record corrente
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
			// Same length check as for insert, applied to the key part used in the WHERE clause.
			Verifica();

			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);            
            // Changes only Progressivo; the row is located by both key parts.
            cmd.CommandText = "UPDATE Progressivi SET Progressivo = @Progressivo WHERE Tipologia = @Tipologia AND Codice = @Codice";
            return cmd;
        }

        /// <summary>
        /// Esegue un update sul database con i valori di questa entità
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Restituisce il comando di delete per questa entità
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Binds only the two key fields and skips Verifica, so no length check runs before
            // delete.
            SqlCommand cmd = new SqlCommand();
        	SqlParameter paramTipologia ;
        	if(_Tipologia == null)
	            paramTipologia = new SqlParameter("@Tipologia",DBNull.Value );
	        else
	            paramTipologia =new SqlParameter("@Tipologia",_Tipologia );
        	paramTipologia.SqlDbType = SqlDbType.VarChar;
	        cmd.Parameters.Add(paramTipologia);        	SqlParameter paramCodice ;
        	if(!_Codice.HasValue)
	            paramCodice = new SqlParameter("@Codice", DBNull.Value);
	        else
	            paramCodice = new SqlParameter("@Codice",_Codice );
        	paramCodice.SqlDbType = SqlDbType.Int;
	        cmd.Parameters.Add(paramCodice);        	
            cmd.CommandText = "DELETE Progressivi WHERE Tipologia = @Tipologia AND Codice = @Codice";
            return cmd;
        }

        /// <summary>
        /// Cancella il record corrente dal database
        /// </summary>
        public int Delete()
        {
            // Passes through the value returned by TnetSql.ExecuteNonQuery for the delete command.
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Determina se il record corrente è da considerarsi nuovo o meno, quindi se fare un update o una insert per rendere persistenti i dati
        /// </summary>
        public void Save()
        {
            // IsNew is not reset after Insert, so a second Save on the same instance chooses
            // Insert again.
            if (IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }        	
        }

        /// <summary>
        /// Determina se il record corrente è da considerarsi nuovo o meno, quindi se fare un update o una insert per rendere persistenti i dati
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same choice as Save but returns the command for the caller to run.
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
        /// A null or empty Tipologia passes; "RC" is accepted and "ABC" throws. The limit of 2
        /// matches GetLength.
        /// </summary>
        private void Verifica()
        {
			if( ! string.IsNullOrEmpty(_Tipologia))
				if(_Tipologia.Length > 2)
					throw new Exception("Campo Tipologia: la lunghezza eccede i 2 caratteri consentiti");
		}
        

		#region Used Structures
        /// <summary>
        /// Column names as constants, matching those read in GetByReaderRow and bound in
        /// AddParameters.
        /// </summary>
        public struct Columns
        {
            public const string Tipologia  = "Tipologia";
            public const string Codice  = "Codice";
            public const string Progressivo  = "Progressivo";
        }
        #endregion  

        /// <summary>
        /// Restituisce la lunghezza del campo del db a cui è associato, -1 se non è stata impostata una lunghezza
        /// </summary>
        public static int GetLength(string campo)
        {
			// Only Tipologia has a declared length, 2; any other name, including Codice, returns
			// -1.
			if (campo == "Tipologia")
				return 2;
			else
				return -1;

		}
        
    } 
} 
