/*
 * Maps rows of the Ditte table (Codice and Descrizione) to objects and back, and adds operations
 * that span other tables. Reads go through Ditte_Query or through GetByDataReader, which runs a
 * command on its own connection and builds one object per row with GetByReaderRow. The per-login
 * lists use hand-written joins over Gruppi_AssociazioneUtenti, DirittiGruppiDitta and Utenti.
 * DeleteCascading and DuplicaDiritti collect several SqlCommand objects in a
 * TnetSqlCommandCollection and pass them to TnetSql.ExecuteTransaction in one call.
 * CreaDittaImpInformatica reads a tabanaz row through TnetSql.ExecuteReaderBus, then writes three
 * records one after another, each through its own Insert.
 */
using System;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
    //*******************
    // Classe Ditte
    //*******************
    public class Ditte : EntityGeneric
    {
        #region business methods

        /// <summary>
        /// Key of the row; Verifica caps it at 15 characters, the same limit DirittiDitta applies
        /// to its Ditta field.
        /// </summary>
        private string _Codice;

        private string _Descrizione;

        /// <summary>
        /// Set by the constructor and cleared by GetByReaderRow; Save reads it to choose between
        /// INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Returns every Ditte row except the one with the given code, or null when that leaves
        /// none.
        /// </summary>
        public static Ditte_Collection GetByNotCodiceDitta(object par_Codice)
        {
            Ditte_Query myQuery = new Ditte_Query();
            myQuery.AddWhereDiverso(Ditte.Columns.Codice, par_Codice);
            Ditte_Collection coll = myQuery.GetCollection();
            if (coll.Count > 0) return coll;
            else return null;
        }

        /// <summary>
        /// Returns the first row whose Descrizione matches exactly, or null when none does. When
        /// several rows share a description, which one comes first depends on the order the query
        /// returns.
        /// </summary>
        public static Ditte GetByDescrizione(object par_Descrizione)
        {
            Ditte_Query myQuery = new Ditte_Query();
            myQuery.AddWhereUguale(Ditte.Columns.Descrizione, par_Descrizione);
            Ditte_Collection coll = myQuery.GetCollection();
            if (coll.Count > 0) return coll[0];
            else return null;
        }       
        /// <summary>
        /// Removes this Ditte row and rows tied to its code in other tables by queuing delete
        /// commands and running them in one ExecuteTransaction call. Fascicoli_Corpo is queued
        /// before Fascicoli_Testa, each AS_Lotti_Testata row after its AS_Lotti_Corpo and
        /// AS_DirittiLotti rows, and the Ditte row last. Any exception, whether while building the
        /// commands or while running them, makes it return false with no detail kept.
        /// </summary>
        public bool DeleteCascading()
        {
            try
            {
                TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();
                // The static GetDeleteCommand overloads take the code as text; the DirittiDitta
                // one removes every DirittiDitta row whose Ditta equals it.
                SqlCommand command = BUS_Ditte.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command);
                SqlCommand command1 = DirittiDitta.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command1);
                SqlCommand command2 = DirittiGruppiDitta.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command2);
                SqlCommand command3 = AS_ImprontaInf_DitteBFDitteImpronta.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command3);
                SqlCommand command4 = BUS_FascicoliAutomatici.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command4);
                SqlCommand command5 = Fascicoli_Corpo.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command5);
                SqlCommand command6 = Fascicoli_Testa.GetDeleteCommand(this.Codice.ToString());
                cmdColl.AddCommand(command6);
                // The AS_Lotti_Testata rows for this code are fetched now, before the transaction
                // runs. For each one, three commands are queued: AS_Lotti_Corpo rows by CodLotto,
                // AS_DirittiLotti rows by CodiceLotto, then the row itself through its own
                // GetDeleteCommand.
                AS_Lotti_Testata_Collection coll1 = AS_Lotti_Testata.GetByCodiceDittaBusiness(this.Codice);
                if (coll1 != null)
                {
                    foreach (AS_Lotti_Testata dr in coll1)
                    {
                        SqlCommand command7 = new SqlCommand();
                        SqlParameter param7 = new SqlParameter("@Codice", dr.Codice);
                        param7.SqlDbType = SqlDbType.Int;
                        command7.Parameters.Add(param7);
                        command7.CommandText = "DELETE AS_Lotti_Corpo WHERE CodLotto = @Codice";
                        cmdColl.AddCommand(command7);
                        SqlCommand command8 = new SqlCommand();
                        SqlParameter param8 = new SqlParameter("@Codice", dr.Codice);
                        param7.SqlDbType = SqlDbType.Int;
                        command8.Parameters.Add(param8);
                        command8.CommandText = "DELETE AS_DirittiLotti WHERE CodiceLotto = @Codice";
                        cmdColl.AddCommand(command8);
                        SqlCommand command9 = dr.GetDeleteCommand();
                        cmdColl.AddCommand(command9);
                    }
                }
                // For each row from Tabelle.GetNotGenerale, a delete is queued on the table named
                // by Prefisso.AS_ followed by that row's Descrizione, in square brackets, removing
                // rows whose CodiceDitta is this code. The table name is built into the text; only
                // the code is a parameter.
                Tabelle_Collection coll = Tabelle.GetNotGenerale();
                if (coll != null)
                {
                    foreach (Tabelle dr in coll)
                    {
                        SqlCommand command8 = new SqlCommand();
                        SqlParameter param8 = new SqlParameter("@Codice", this.Codice.ToString());
                        param8.SqlDbType = SqlDbType.VarChar;
                        command8.Parameters.Add(param8);
                        command8.CommandText = " DELETE [" + Utility.ClsStrutture.Prefisso.AS_ + dr.Descrizione + "] Where CodiceDitta= @Codice";
                        cmdColl.AddCommand(command8);
                    }
                }
                SqlCommand command10 = this.GetDeleteCommand();
                cmdColl.AddCommand(command10);
                // Nothing is written until this call, which receives every queued command at once.
                TnetSql.ExecuteTransaction(cmdColl);
                return true;
            }
            catch (Exception ex) { return false; }
        }

        /// <summary>
        /// Both overloads leave the choice of rows to QueryCustom.GetCommandDitteAssociabili, one
        /// passing idAziendaBusiness and one without it, and map the result through
        /// GetByDataReader.
        /// </summary>
        public static Ditte_Collection GetAssociabiliForDbBusinessCollection(string idAziendaBusiness)
        {
            return GetByDataReader(QueryCustom.GetCommandDitteAssociabili(idAziendaBusiness));
        }
        public static Ditte_Collection GetAssociabiliForDbBusinessCollection()
        {
            return GetByDataReader(QueryCustom.GetCommandDitteAssociabili());
        }
        /// <summary>
        /// Lists the Ditte rows reachable from a login through the DirittiGruppiDitta rows of the
        /// groups linked to it in Gruppi_AssociazioneUtenti, whatever their Lettura and Scrittura
        /// values. DISTINCT keeps a row reachable through several groups from appearing twice. Only
        /// Codice and Descrizione are selected, which is all GetByReaderRow reads.
        /// </summary>
        public static Ditte_Collection GetCollectionForUtenteCorrente(string login)
        {
            SqlCommand cmd = new SqlCommand("SELECT DISTINCT Ditte.Codice, Ditte.Descrizione  " +
                "FROM         Gruppi_AssociazioneUtenti INNER JOIN  DirittiGruppiDitta ON Gruppi_AssociazioneUtenti.CodGruppo = " +
                "   DirittiGruppiDitta.CodGruppo INNER JOIN  Utenti ON dbo.Gruppi_AssociazioneUtenti.Utente = dbo.Utenti.Login " +
                "INNER JOIN  Ditte ON dbo.DirittiGruppiDitta.CodiceDitta = dbo.Ditte.Codice  " +
                "WHERE     (dbo.Utenti.Login = @Login)");
            // A null login is sent as DBNull rather than left without a value.
            cmd.Parameters.Add("@Login", SqlDbType.VarChar).Value = (object)login ?? DBNull.Value;
            return GetByDataReader(cmd);
        }
        /// <summary>
        /// Copies data from the tabanaz row whose codditt is CodiceDittaBusiness, in the database
        /// chosen by idBdAzienda, into an AS_ImprontaInf_AnagrafiDitte record, an FE_Parametri
        /// record and an AS_ImprontaInf_DitteBFDitteImpronta link. It returns true on success and
        /// also when no row is found, in which case nothing is written. On any exception it returns
        /// false and puts the exception text in err.
        /// </summary>
        public static bool CreaDittaImpInformatica(string CodiceDittaBusFile, string CodiceDittaBusiness, string idBdAzienda, ref String err)
        {
            try			
            {
                // isNull maps NULL columns to '', so the values copied below and the empty
                // tb_azpiva test see '' for missing data.
                string sql = @"SELECT[codditt], isNull( [tb_azcodf],'') as tb_azcodf,  
                                  isNull( [tb_azpiva],'') as tb_azpiva,  
                                  isNull( [tb_azpersfg],'') as tb_azpersfg ,  
                                  isNull( [tb_azrags1],'') as tb_azrags1,
                                  isNull([tb_azcognome],'') as tb_azcognome 
                                  ,isNull([tb_aznome],'') as tb_aznome,
                                  isNull([tb_sesso],'') as tb_sesso,
                                  isNull([tb_locnasc],'') as tb_locnasc,
                                  isNull([tb_pronasc],'') as tb_pronasc,
                                  isNull(tb_datnasc, '') as tb_datnasc ,
                                  isNull([tb_azindir],'') as tb_azindir ,
                                  isNull([tb_azcap],'') as tb_azcap               , 
                                  isNull([tb_azcitta],'') as tb_azcitta , 
                                  isNull([tb_azprov],'') as tb_azprov 
                                  FROM[tabanaz]  where codditt =   @codditta";
                  SqlCommand cmd = new SqlCommand () { CommandText = sql }; 
                  cmd.Parameters.Add("@codditta", SqlDbType.VarChar).Value=
                      CodiceDittaBusiness;
                  System.Data.DataTable dtTabana = 
                      TnetSql.ExecuteReaderBus(cmd, idBdAzienda);
                  if (dtTabana == null || dtTabana.Rows.Count == 0)
                  {
                      // se non ci sono dati, non faccio niente
                      return true;
                  }
                  AS_ImprontaInf_AnagrafiDitte daInserire = 
                      new AS_ImprontaInf_AnagrafiDitte();
                  FE_Parametri elementoParametri = new FE_Parametri();
                  // Only the first row is used. Codice and Descrizione of the new record both take
                  // CodiceDittaBusFile, and the FE_Parametri record points to it through
                  // DittaImprontaInf.
                  daInserire.Codice = CodiceDittaBusFile;
                  elementoParametri.DittaImprontaInf = daInserire.Codice;
                  daInserire.Descrizione = CodiceDittaBusFile;
                  daInserire.TitContab_CodFiscale = 
                      dtTabana.Rows[0]["tb_azcodf"].ToString();
                  daInserire.TitContab_PartitaIva = 
                      dtTabana.Rows[0]["tb_azpiva"].ToString();
                  daInserire.TitContab_FatturazioneElettronica = "S";
                  daInserire.TitContab_Denominazione = 
                      dtTabana.Rows[0]["tb_azrags1"].ToString();
                  daInserire.TitContab_Cognome = 
                      dtTabana.Rows[0]["tb_azcognome"].ToString();
                  daInserire.TitContab_Nome = 
                      dtTabana.Rows[0]["tb_aznome"].ToString(); 
                  daInserire.TitContab_Sesso = 
                      dtTabana.Rows[0]["tb_sesso"].ToString(); 
                  daInserire.TitContab_ComuneStatoNascita = 
                      dtTabana.Rows[0]["tb_locnasc"].ToString(); 
                  daInserire.TitContab_Provincia = 
                      dtTabana.Rows[0]["tb_pronasc"].ToString(); 
                  daInserire.TitContab_TipoSoggetto = 
                      dtTabana.Rows[0]["tb_azpersfg"].ToString(); 
                  // TitContab_DataNascita is set only when the tb_datnasc text parses as a date;
                  // otherwise it keeps the record's default.
                  DateTime dt = new DateTime();
                  if (DateTime.TryParse(dtTabana.Rows[0]["tb_datnasc"].ToString(), out dt))
                  {
                      daInserire.TitContab_DataNascita = dt;
                  }
                  daInserire.TitContab_DomFisc_ComuneStato =
                      dtTabana.Rows[0]["tb_azcitta"].ToString();
                  daInserire.TitContab_DomFisc_FrazVia = 
                      dtTabana.Rows[0]["tb_azindir"].ToString(); 
                  // Values longer than 60 characters are cut to their first 59; for example, a
                  // 75-character tb_azindir is stored as 59 characters. Cedente_Indirizzo below
                  // takes the full text.
                  if (daInserire.TitContab_DomFisc_FrazVia.Length > 60)
                  {
                      daInserire.TitContab_DomFisc_FrazVia = 
                          daInserire.TitContab_DomFisc_FrazVia.Substring(0, 59);
                  }
                  daInserire.TitContab_DomFisc_NumCivico = "0";
                  daInserire.TitContab_DomFisc_Cap = 
                      dtTabana.Rows[0]["tb_azcap"].ToString();
                  daInserire.TitContab_DomFisc_Provincia =
                      dtTabana.Rows[0]["tb_azprov"].ToString();
                  // Tramisttente_IdCodice takes tb_azpiva when it is non-empty, otherwise
                  // tb_azcodf. Cedente_IdCodice, below, takes tb_azpiva even when it is empty.
                  if (dtTabana.Rows[0]["tb_azpiva"].ToString() != "")
                  {
                      elementoParametri.Tramisttente_IdCodice = 
                          dtTabana.Rows[0]["tb_azpiva"].ToString();
                  }
                  else
                  {
                      elementoParametri.Tramisttente_IdCodice =
                          dtTabana.Rows[0]["tb_azcodf"].ToString();
                  }
                  elementoParametri.Cedente_IdCodice =
                      dtTabana.Rows[0]["tb_azpiva"].ToString();
                  elementoParametri.Cedente_CodiceFiscale = 
                      dtTabana.Rows[0]["tb_azcodf"].ToString();
                  // A TitContab_TipoSoggetto of "G" fills Cedente_Denominazione; any other value,
                  // including '', fills Cedente_Nome and Cedente_Cognome instead.
                  if (daInserire.TitContab_TipoSoggetto == "G")
                  {
                      elementoParametri.Cedente_Denominazione =
                          dtTabana.Rows[0]["tb_azrags1"].ToString();
                  }
                  else
                  {
                      elementoParametri.Cedente_Nome =
                          dtTabana.Rows[0]["tb_aznome"].ToString();
                      elementoParametri.Cedente_Cognome = 
                          dtTabana.Rows[0]["tb_azcognome"].ToString();
                  }
                  elementoParametri.Cedente_Comune = dtTabana.Rows[0]["tb_azcitta"].ToString();
                  elementoParametri.Cedente_Indirizzo =
                      dtTabana.Rows[0]["tb_azindir"].ToString();
                  elementoParametri.Cedente_NumeroCivico = "0";
                  elementoParametri.Cedente_Cap =
                      dtTabana.Rows[0]["tb_azcap"].ToString(); 
                  elementoParametri.Cedente_Provincia = 
                      dtTabana.Rows[0]["tb_azprov"].ToString();
                  elementoParametri.Cedente_RegimeFiscale = "RF01";
                  // The three inserts run one after another, not in a shared transaction. If one
                  // throws, the later ones are skipped and the error text goes to err. The last
                  // one links CodiceDittaBusFile to the new record with Predefinito "S".
                  daInserire.Insert();
                  elementoParametri.Insert();
                  AS_ImprontaInf_DitteBFDitteImpronta daassoc = 
                      new AS_ImprontaInf_DitteBFDitteImpronta();
                  daassoc.CodiceDittaBF = CodiceDittaBusFile;
                  daassoc.CodiceAnagrafeDittaImprInf = daInserire.Codice;
                  daassoc.Predefinito = "S";
                  daassoc.Insert();

                  return true;
            }catch(Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Copies every DirittiDitta row and every DirittiGruppiDitta row of codicedittaMaster to
        /// CodiceDittaDestinazione with INSERT ... SELECT, keeping all other column values. Both
        /// inserts go in one ExecuteTransaction call. Nothing removes rows the destination already
        /// has. On failure it returns false with the exception text in err.
        /// </summary>
        public static bool DuplicaDiritti(string CodiceDittaDestinazione,
            string codicedittaMaster, ref string err)
        {
            try
            {
                TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();
                // Each command gets its own parameter objects, because a SqlParameter can belong
                // to only one command's parameter collection.
                SqlCommand cmd = new SqlCommand();
                SqlParameter param = new SqlParameter("@CodiceOrigine",
                    codicedittaMaster);
                param.SqlDbType = SqlDbType.VarChar;
                cmd.Parameters.Add(param);
                SqlParameter param1 = new SqlParameter("@CodiceDittaDestinazione",
                    CodiceDittaDestinazione);
                param1.SqlDbType = SqlDbType.VarChar;
                cmd.Parameters.Add(param1);
                cmd.CommandText = " insert into[DirittiDitta] ( [Ditta],[Tipo],[Codice],[Lettura],[Scrittura])  " +
                    "SELECT @CodiceDittaDestinazione ,[Tipo] " +
                  ",[Codice]     ,[Lettura]  ,[Scrittura]            FROM [DirittiDitta]    " +
                  "Where [Ditta]= @CodiceOrigine";
                cmdColl.AddCommand(cmd);
                
                SqlCommand cmd1 = new SqlCommand();
                SqlParameter param2 = new SqlParameter("@CodiceOrigine",
                   codicedittaMaster);
                param2.SqlDbType = SqlDbType.VarChar;
                cmd1.Parameters.Add(param2);
                SqlParameter param3 = new SqlParameter("@CodiceDittaDestinazione",
                    CodiceDittaDestinazione);
                param3.SqlDbType = SqlDbType.VarChar;
                cmd1.Parameters.Add(param3);
                cmd1.CommandText = " INSERT INTO [DirittiGruppiDitta]     ([CodiceDitta]  ,[CodGruppo]      ,[Lettura]      " +
                    ",[Scrittura]      ,[ConservazioneSost])     SELECT @CodiceDittaDestinazione     ,[CodGruppo]      ,[Lettura]      " +
                    ",[Scrittura]      ,[ConservazioneSost]            FROM[DirittiGruppiDitta]    Where  [CodiceDitta]= @CodiceOrigine";
                cmdColl.AddCommand(cmd1);
                
                TnetSql.ExecuteTransaction(cmdColl);
                return true;
            }catch(Exception ex)
            {
                err = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Same join as GetCollectionForUtenteCorrente, limited to DirittiGruppiDitta rows with
        /// Lettura = 'S'. A Ditte row reachable only through groups with another Lettura value is
        /// therefore left out.
        /// </summary>
        public static Ditte_Collection GetListaDittePerUtente(string login)
        {
            SqlCommand cmd = new SqlCommand("SELECT DISTINCT Ditte.Codice, Ditte.Descrizione  " +
                "FROM         Gruppi_AssociazioneUtenti INNER JOIN  DirittiGruppiDitta ON Gruppi_AssociazioneUtenti.CodGruppo = " +
                "   DirittiGruppiDitta.CodGruppo INNER JOIN  Utenti ON dbo.Gruppi_AssociazioneUtenti.Utente = dbo.Utenti.Login " +
                "INNER JOIN  Ditte ON dbo.DirittiGruppiDitta.CodiceDitta = dbo.Ditte.Codice  " +
                "WHERE dbo.Utenti.Login = @Login AND DirittiGruppiDitta.Lettura = 'S'");
            cmd.Parameters.Add("@Login", SqlDbType.VarChar).Value = (object)login ?? DBNull.Value;
            return GetByDataReader(cmd);
        }
        #endregion		


        #region Proprieta'

        public string Codice
        {
            get
            {
                return _Codice;
            }
            set
            {
                _Codice = value;
            }
        }

        public string Descrizione
        {
            get
            {
                return _Descrizione;
            }
            set
            {
                _Descrizione = value;
            }
        }

        #endregion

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

        #region COSTRUTTORI

        /// <summary>
        /// New objects start as unsaved with Descrizione ""; Codice stays null until set.
        /// </summary>
        public Ditte()
        {
            _IsNew = true;
            _Descrizione = "";
        }
        #endregion

        #region METODI STATICI PRIVATI

        /// <summary>
        /// NULL columns leave the constructor defaults, so a NULL Descrizione reads back as "".
        /// Clearing IsNew makes Save update loaded rows.
        /// </summary>
        private static Ditte GetByReaderRow(SqlDataReader rd)
        {
            Ditte rec = new Ditte();
            if (rd[Columns.Codice] != DBNull.Value) rec.Codice = Convert.ToString(rd[Columns.Codice]);
            if (rd[Columns.Descrizione] != DBNull.Value) rec.Descrizione = Convert.ToString(rd[Columns.Descrizione]);
            rec.IsNew = false;
            return rec;
        }

        public static Ditte_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Ditte "));
        }

        public static Ditte_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ClausolaOrdinamento allows only Codice and Descrizione here: "descrizione desc"
            // becomes "[Descrizione] DESC", while "Codice,Nome" throws ArgumentException.
            return GetByDataReader(new SqlCommand("SELECT * FROM Ditte ORDER BY " + ClausolaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Ditte");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Ditte ORDER BY " + ClausolaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// A null or empty sort string, or a trailing comma, yields an empty part and throws, as
        /// does any part with more than two words.
        /// </summary>
        private static string ClausolaOrdinamento(string ColsOrder)
        {
            string[] colonne = { Columns.Codice, Columns.Descrizione };
            string risultato = "";
            foreach (string parte in (ColsOrder ?? "").Split(','))
            {
                string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                string colonna = tokens.Length > 0 ? Array.Find(colonne, c => string.Equals(c, tokens[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase)) : null;
                string verso = tokens.Length > 1 ? tokens[1].ToUpperInvariant() : "";
                if (colonna == null || tokens.Length > 2 || (verso != "" && verso != "ASC" && verso != "DESC"))
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                risultato += (risultato == "" ? "" : ", ") + "[" + colonna + "]" + (verso == "" ? "" : " " + verso);
            }
            return risultato;
        }

        /// <summary>
        /// Opens a fresh connection per call, and the finally block closes the reader and the
        /// connection whether or not reading fails. The first row is checked for a totaleRigheQuery
        /// int; if it is absent or not an int, that is ignored. Errors come back as a plain
        /// Exception holding the original as InnerException.
        /// </summary>
        public static Ditte_Collection GetByDataReader(SqlCommand cmd)
        {
            Ditte_Collection coll = new Ditte_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();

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
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { };
                    }


                    coll.Add(GetByReaderRow(rd));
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
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// Returns the row with this Codice, or null.
        /// </summary>
        public static Ditte GetByPk(object par_Codice)
        {
            Ditte_Query myQuery = new Ditte_Query();
            myQuery.AddWhereUguale(Columns.Codice, par_Codice);
            Ditte_Collection coll = myQuery.GetCollection();
            if (coll.Count > 0) return coll[0];
            else return null;
        }

        /// <summary>
        /// Both fields go in as VarChar, nulls as DBNull; the update puts Descrizione in SET and
        /// Codice in WHERE.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter myPar;
            if (_Codice == null) myPar = new SqlParameter("@Codice", DBNull.Value);
            else myPar = new SqlParameter("@Codice", _Codice);
            myPar.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myPar);

            if (_Descrizione == null) myPar = new SqlParameter("@Descrizione", DBNull.Value);
            else myPar = new SqlParameter("@Descrizione", _Descrizione);
            myPar.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(myPar);

        }

        #endregion 

        #region INSERT

        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = " INSERT INTO Ditte( " +
                                Columns.Codice + ", " +
                                Columns.Descrizione + ") VALUES ( " +
                                "@Codice, " +
                                "@Descrizione)"; return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        #endregion		

        #region UPDATE

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Codice only selects the row, so changing Codice on a loaded object makes the update
            // target the row with the new code.
            cmd.CommandText = "UPDATE Ditte SET " + Columns.Descrizione + " = @Descrizione" + " WHERE " + Columns.Codice + " = @Codice";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        #endregion		

        #region DELETE

        /// <summary>
        /// Removes only the Ditte row itself; DeleteCascading queues this same command after the
        /// other deletes.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter myPar;
             if (_Codice == null) myPar = new SqlParameter("@Codice", DBNull.Value);
             else myPar = new SqlParameter("@Codice", _Codice);
             myPar.SqlDbType = SqlDbType.VarChar;
             cmd.Parameters.Add(myPar);
            cmd.CommandText = "DELETE Ditte WHERE " + Columns.Codice + " = @Codice"; 
            return cmd;
        }
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        #endregion		

        #region METODI 

        /// <summary>
        /// IsNew chooses INSERT for new objects and UPDATE for loaded ones; GetSaveCommand returns
        /// the same choice without running it.
        /// </summary>
        public void Save()
        {
            if (IsNew) Insert();
            else Update();
        }
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();

        }
        /// <summary>
        /// Codice may have up to 15 characters and Descrizione up to 200; null or empty values
        /// pass. A breach throws a plain Exception before any command exists.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 15) throw new Exception("Campo Codice: la lunghezza eccede i 15 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 200) throw new Exception("Campo Descrizione: la lunghezza eccede i 200 caratteri consentiti");

        }
        #endregion		


        #region DEFINIZIONE COLONNE
        /// <summary>
        /// Column names shared by the commands and accepted by ClausolaOrdinamento.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
        }
        #endregion
    }

}
