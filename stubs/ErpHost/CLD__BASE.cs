// Stand-in for the host ERP's data layer base CLD__BASE: queries, commands and transactions on the session's database through SqlClient.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.Runtime.InteropServices;

namespace SytaVan
{
    public class CLD__BASE
    {
        public CLE__APP oApp;
        /// <summary>The transaction opened by ApriTrans; commands on its connection join it.</summary>
        public DbTransaction traDb;

        public virtual void Init(CLE__APP App) { oApp = App; }

        /// <summary>A connection to the session's database, opened (every DBTIPO is that database).</summary>
        public virtual DbConnection ApriDB(CLE__APP.DBTIPO dbTipo = CLE__APP.DBTIPO.DBAZI)
        {
            var c = new SqlConnection(oApp?.ConnectionString);
            c.Open();
            return c;
        }

        public virtual DbProviderFactory GetFactory(CLE__APP.DBTIPO dbTipo = CLE__APP.DBTIPO.DBAZI) => SqlClientFactory.Instance;

        public virtual void ApriTrans(DbConnection conn)
        {
            if (conn.State != ConnectionState.Open) conn.Open();
            traDb = conn.BeginTransaction();
        }

        public virtual void ChiudiTrans()
        {
            var conn = traDb?.Connection;
            traDb?.Commit();
            traDb = null;
            conn?.Close();
        }

        public virtual void AnnullaTrans()
        {
            var conn = traDb?.Connection;
            try { traDb?.Rollback(); } finally { traDb = null; conn?.Close(); }
        }

        public bool IsInTrans => traDb != null;

        /// <summary>Runs fn on the given connection (joining the open transaction) or on a connection of its own.</summary>
        private T Run<T>(string strSql, DbConnection conn, Func<DbCommand, T> fn)
        {
            var own = conn == null;
            if (own) conn = ApriDB();
            else if (conn.State != ConnectionState.Open) conn.Open();
            try
            {
                using (var cmd = conn.CreateCommand())
                {
                    cmd.CommandText = strSql;
                    if (traDb != null && traDb.Connection == conn) cmd.Transaction = traDb;
                    return fn(cmd);
                }
            }
            finally { if (own) conn.Close(); }
        }

        /// <summary>Runs a command; gives the rows it touched.</summary>
        public virtual int Execute(string strSql, CLE__APP.DBTIPO dbTipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
            => Run(strSql, dbConn, cmd => cmd.ExecuteNonQuery());

        /// <summary>The rows of a query as a table.</summary>
        public DataTable OpenRecordset(string strSql) => OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, (DbConnection)null);
        public DataTable OpenRecordset(string strSql, CLE__APP.DBTIPO dbTipo) => OpenRecordset(strSql, dbTipo, (DbConnection)null);
        public virtual DataTable OpenRecordset(string strSql, [Optional, DefaultParameterValue(CLE__APP.DBTIPO.DBAZI)] CLE__APP.DBTIPO dbTipo, DbConnection dbConn = null)
            => Run(strSql, dbConn, cmd =>
            {
                var dt = new DataTable();
                using (var da = new SqlDataAdapter((SqlCommand)cmd)) da.Fill(dt);
                return dt;
            });

        /// <summary>The rows of a query as table strTabella (a name) of ds (replacing a table of that name; a new DataSet when ds is Nothing).</summary>
        public virtual DataSet OpenRecordset(string strSql, [Optional, DefaultParameterValue(CLE__APP.DBTIPO.DBAZI)] CLE__APP.DBTIPO dbTipo,
            [Optional, DefaultParameterValue("")] object strTabella, [Optional, DefaultParameterValue(null)] ref DataSet ds, DbConnection dbConn = null)
        {
            var dt = OpenRecordset(strSql, dbTipo, dbConn);
            if (ds == null) ds = new DataSet();
            var name = CLN__STD.NTSCStr(strTabella);
            dt.TableName = name == "" ? "Table" : name;
            if (ds.Tables.Contains(dt.TableName)) ds.Tables.Remove(dt.TableName);
            ds.Tables.Add(dt);
            return ds;
        }

        /// <summary>The rows of a table (of company strDitta when it has a codditt column) as table strTabella of ds.</summary>
        public virtual DataSet ApriTabella(string strTabella, string strDitta, DataSet ds)
        {
            bool perDitta;
            using (var conn = ApriDB()) perDitta = Columns(strTabella, conn).Any(r => string.Equals(Convert.ToString(r["COLUMN_NAME"]), "codditt", StringComparison.OrdinalIgnoreCase));
            var dt = new DataTable(strTabella);
            using (var conn = (SqlConnection)ApriDB())
            using (var cmd = new SqlCommand("SELECT * FROM [" + strTabella + "]" + (perDitta ? " WHERE codditt = @ditta" : ""), conn))
            {
                if (perDitta) cmd.Parameters.AddWithValue("@ditta", strDitta ?? "");
                using (var da = new SqlDataAdapter(cmd)) da.Fill(dt);
            }
            if (ds == null) ds = new DataSet();
            if (ds.Tables.Contains(strTabella)) ds.Tables.Remove(strTabella);
            ds.Tables.Add(dt);
            return ds;
        }

        /// <summary>Reads table strTabella (of the company, when it has one) into ds.</summary>
        public virtual bool LeggiTabellaSemplice(string strDitta, string strTabella, ref DataSet ds)
        {
            ds = ApriTabella(strTabella, strDitta, ds);
            return true;
        }

        /// <summary>The columns of dtt a statement writes: codditt and those named with the table's prefix.</summary>
        private static DataColumn[] Campi(DataTable dtt, string strPrefisso) => dtt.Columns.Cast<DataColumn>()
            .Where(c => c.ColumnName.Equals("codditt", StringComparison.OrdinalIgnoreCase) || c.ColumnName.StartsWith(strPrefisso, StringComparison.OrdinalIgnoreCase)).ToArray();

        /// <summary>A value as an SQL literal of its type (NULL when empty).</summary>
        private static string Valore(object v)
        {
            if (v == null || v is DBNull) return "NULL";
            if (v is string || v is char || v is Guid) return CLN__STD.CStrSQL(v);
            if (v is DateTime) return CLN__STD.CDataOraSQL(v);
            if (v is bool b) return b ? "1" : "0";
            return CLN__STD.CDblSQL(v);
        }

        /// <summary>"(col, ...)" of an INSERT of the prefixed columns.</summary>
        public virtual string GetQueryInsertField(DataTable dtt, string strPrefisso)
            => "(" + string.Join(", ", Campi(dtt, strPrefisso).Select(c => c.ColumnName)) + ")";

        /// <summary>"(value, ...)" of an INSERT of the prefixed columns of row dr.</summary>
        public virtual string GetQueryInsertValue(DataTable dtt, DataRow dr, string strPrefisso)
            => "(" + string.Join(", ", Campi(dtt, strPrefisso).Select(c => Valore(dr[c]))) + ")";

        /// <summary>"col = value, ..." of an UPDATE of the prefixed columns of row dr.</summary>
        public virtual string GetQueryUpdate(DataTable dtt, DataRow dr, string strPrefisso)
            => string.Join(", ", Campi(dtt, strPrefisso).Select(c => c.ColumnName + " = " + Valore(dr[c])));

        /// <summary>The empty table strTabella (its columns only).</summary>
        public virtual bool GetTableStructure(string strTabella, bool bArcproc, ref DataTable dt, DbConnection dbConn = null)
        {
            dt = OpenRecordset("SELECT * FROM [" + strTabella + "] WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
            dt.TableName = strTabella;
            return true;
        }

        /// <summary>A parameter of the factory's kind.</summary>
        public virtual DbParameter CreateParam(DbProviderFactory factory, string strNome, DbType tipo, int nSize, object valore)
        {
            var p = factory.CreateParameter();
            p.ParameterName = strNome;
            p.DbType = tipo;
            if (nSize > 0) p.Size = nSize;
            p.Value = valore ?? DBNull.Value;
            return p;
        }

        /// <summary>Runs a stored procedure command on the given connection (joining the open transaction) or on one of its own.</summary>
        public virtual int ExecuteSP(ref DbCommand cmd, CLE__APP.DBTIPO dbTipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
        {
            var own = dbConn == null;
            if (own) dbConn = ApriDB(dbTipo);
            try
            {
                cmd.Connection = dbConn;
                if (traDb != null && traDb.Connection == dbConn) cmd.Transaction = traDb;
                return cmd.ExecuteNonQuery();
            }
            finally { if (own) dbConn.Close(); }
        }

        private List<DataRow> Columns(string table, DbConnection conn)
        {
            const string sql = "SELECT COLUMN_NAME, COLUMN_DEFAULT FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @t AND (TABLE_SCHEMA = @db OR TABLE_CATALOG = @db)";
            using (var cmd = (SqlCommand)conn.CreateCommand())
            {
                cmd.CommandText = sql;
                cmd.Parameters.AddWithValue("@t", table);
                cmd.Parameters.AddWithValue("@db", conn.Database);
                var dt = new DataTable();
                using (var da = new SqlDataAdapter(cmd)) da.Fill(dt);
                return dt.Rows.Cast<DataRow>().ToList();
            }
        }

        /// <summary>Gives the columns of table strTabella in ds the default values the database table declares.</summary>
        public virtual bool SetTableDefaultValueFromDB(string strTabella, ref DataSet ds)
        {
            if (ds == null || !ds.Tables.Contains(strTabella)) return false;
            var dt = ds.Tables[strTabella];
            using (var conn = ApriDB())
                foreach (var r in Columns(strTabella, conn))
                {
                    var name = Convert.ToString(r["COLUMN_NAME"]);
                    if (!dt.Columns.Contains(name) || r["COLUMN_DEFAULT"] is DBNull) continue;
                    var def = Convert.ToString(r["COLUMN_DEFAULT"]).Trim();
                    while (def.StartsWith("(") && def.EndsWith(")")) def = def.Substring(1, def.Length - 2).Trim();
                    if (def.Equals("NULL", StringComparison.OrdinalIgnoreCase)) continue;
                    if (def.StartsWith("N'")) def = def.Substring(1);
                    if (def.Length >= 2 && def.StartsWith("'") && def.EndsWith("'")) def = def.Substring(1, def.Length - 2).Replace("''", "'");
                    var col = dt.Columns[name];
                    try { col.DefaultValue = col.DataType == typeof(string) ? def : Convert.ChangeType(def, col.DataType, System.Globalization.CultureInfo.InvariantCulture); }
                    catch (FormatException) { }
                    catch (InvalidCastException) { }
                }
            return true;
        }

        /// <summary>Writes the added, changed and deleted rows of dtt into table strTabella, by its primary key.</summary>
        public virtual bool ScriviTabellaSemplice(string strDitta, string strTabella, ref DataTable dtt, string strActLogProg = "", string strActLogNomOggLog = "", string strActLogDesLog = "")
        {
            var conn = ApriDB();
            var tableCols = new HashSet<string>(Columns(strTabella, conn).Select(r => Convert.ToString(r["COLUMN_NAME"])), StringComparer.OrdinalIgnoreCase);
            var tr = conn.BeginTransaction();
            try
            {
                var keys = new List<string>();
                using (var cmd = (SqlCommand)conn.CreateCommand())
                {
                    cmd.Transaction = (SqlTransaction)tr;
                    cmd.CommandText = "SELECT k.COLUMN_NAME FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS t JOIN INFORMATION_SCHEMA.KEY_COLUMN_USAGE k" +
                        " ON k.CONSTRAINT_NAME = t.CONSTRAINT_NAME AND k.TABLE_NAME = t.TABLE_NAME AND k.TABLE_SCHEMA = t.TABLE_SCHEMA" +
                        " WHERE t.CONSTRAINT_TYPE = 'PRIMARY KEY' AND t.TABLE_NAME = @t AND (t.TABLE_SCHEMA = @db OR t.CONSTRAINT_CATALOG = @db)";
                    cmd.Parameters.AddWithValue("@t", strTabella);
                    cmd.Parameters.AddWithValue("@db", conn.Database);
                    using (var rd = cmd.ExecuteReader()) while (rd.Read()) keys.Add(rd.GetString(0));
                }
                if (keys.Count == 0) keys.AddRange(dtt.PrimaryKey.Select(c => c.ColumnName));
                var cols = dtt.Columns.Cast<DataColumn>().Where(c => tableCols.Contains(c.ColumnName)).ToList();
                foreach (DataRow row in dtt.Rows)
                {
                    if (row.RowState == DataRowState.Unchanged || row.RowState == DataRowState.Detached) continue;
                    using (var cmd = (SqlCommand)conn.CreateCommand())
                    {
                        cmd.Transaction = (SqlTransaction)tr;
                        int n = 0;
                        string P(object v) { var p = "@p" + n++; cmd.Parameters.AddWithValue(p, v ?? DBNull.Value); return p; }
                        string Where() => string.Join(" AND ", keys.Select(k => "[" + k + "] = " + P(row[k, DataRowVersion.Original])));
                        if (row.RowState == DataRowState.Added)
                            cmd.CommandText = "INSERT INTO [" + strTabella + "] (" + string.Join(", ", cols.Select(c => "[" + c.ColumnName + "]")) + ") VALUES (" +
                                string.Join(", ", cols.Select(c => P(row[c]))) + ")";
                        else if (row.RowState == DataRowState.Modified)
                            cmd.CommandText = "UPDATE [" + strTabella + "] SET " + string.Join(", ", cols.Select(c => "[" + c.ColumnName + "] = " + P(row[c]))) + " WHERE " + Where();
                        else
                            cmd.CommandText = "DELETE FROM [" + strTabella + "] WHERE " + Where();
                        if (row.RowState != DataRowState.Added && keys.Count == 0) throw new NTSException("Tabella " + strTabella + " senza chiave primaria");
                        cmd.ExecuteNonQuery();
                    }
                }
                tr.Commit();
                dtt.AcceptChanges();
                return true;
            }
            catch
            {
                tr.Rollback();
                throw;
            }
            finally { conn.Close(); }
        }

        /// <summary>Code columns of the ERP tables the plug-ins check codes against.</summary>
        private static readonly Dictionary<string, string> CodeColumns = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "OPERAT", "opnome" }, { "TABCIVA", "tb_codciva" }, { "TABCAUC", "tb_codcauc" }, { "ANAGRA", "an_conto" },
            { "TABANAZ", "codditt" }, { "ANAGRAF", "an_conto" }, { "ANAGRAS", "an_conto" }, { "TABPAGA", "tb_codpaga" }, { "TABCENA", "tb_codcena" },
            { "TABCFAM", "tb_codcfam" }, { "COMMESS", "co_comme" }, { "ANAGCA", "ac_conto" },
        };

        /// <summary>The ERP's views of a table: suppliers (ANAGRAF) and ledger accounts (ANAGRAS) are the accounts of anagra of that kind.</summary>
        private static readonly Dictionary<string, string[]> Viste = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase)
        {
            { "ANAGRAF", new[] { "anagra", "an_tipo = 'F'" } }, { "ANAGRAS", new[] { "anagra", "an_tipo = 'S'" } },
        };

        /// <summary>Description columns: ValCodiceDb gives the code's description back when the caller names no column.</summary>
        private static readonly Dictionary<string, string> Descrizioni = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "TABCIVA", "tb_desciva" }, { "TABCAUC", "tb_descauc" }, { "ANAGRA", "an_descr1" }, { "ANAGRAF", "an_descr1" }, { "ANAGRAS", "an_descr1" },
            { "TABPAGA", "tb_despaga" }, { "TABCENA", "tb_descena" }, { "TABCFAM", "tb_descfam" }, { "COMMESS", "co_descr1" }, { "ANAGCA", "ac_descr1" },
        };

        /// <summary>
        /// Checks that code strCodice exists in table strTabella (of company strDitta when the table has one): its row comes back in dtt and,
        /// when strCampoDescr names one of its columns, that column's value in strCampoDescr (when it is empty, the code's description).
        /// strTipo "A" and "S" are text codes, others numeric.
        /// </summary>
        public virtual bool ValCodiceDb(string strCodice, string strDitta, string strTabella, string strTipo, ref string strCampoDescr, ref DataTable dtt,
            string strFiltro1 = "", string strFiltro2 = "", string strFiltro3 = "", DbConnection dbConn = null)
        {
            if (!CodeColumns.TryGetValue(strTabella, out var col)) throw new NTSException("Tabella " + strTabella + " non gestita da ValCodiceDb");
            var vista = Viste.TryGetValue(strTabella, out var v) ? v : new[] { strTabella, "" };
            var sql = "SELECT * FROM [" + vista[0] + "] WHERE [" + col + "] = @cod";
            // A filter is a condition; a bare number is a value of the caller's own row, not a filter of the table
            foreach (var f in new[] { vista[1], strFiltro1, strFiltro2, strFiltro3 }.Where(f => !string.IsNullOrWhiteSpace(f) && !decimal.TryParse(f, out _))) sql += " AND (" + f + ")";
            var dt = new DataTable(strTabella);
            Run(sql, dbConn, cmd =>
            {
                ((SqlCommand)cmd).Parameters.AddWithValue("@cod", strTipo == "A" || strTipo == "S" || col == "codditt" ? (object)CLN__STD.NTSCStr(strCodice) : CLN__STD.NTSCDec(strCodice));
                using (var da = new SqlDataAdapter((SqlCommand)cmd)) da.Fill(dt);
                return 0;
            });
            if (!string.IsNullOrWhiteSpace(strDitta) && dt.Columns.Contains("codditt"))
                foreach (var r in dt.Rows.Cast<DataRow>().Where(r => CLN__STD.NTSCStr(r["codditt"]).Trim() != strDitta.Trim()).ToList()) dt.Rows.Remove(r);
            dt.AcceptChanges();
            dtt = dt;
            if (dt.Rows.Count == 0) return false;
            if (!string.IsNullOrEmpty(strCampoDescr) && dt.Columns.Contains(strCampoDescr)) strCampoDescr = CLN__STD.NTSCStr(dt.Rows[0][strCampoDescr]);
            else if (string.IsNullOrEmpty(strCampoDescr) && Descrizioni.TryGetValue(strTabella, out var descr) && dt.Columns.Contains(descr)) strCampoDescr = CLN__STD.NTSCStr(dt.Rows[0][descr]);
            return true;
        }

        public virtual string GetSettingBus(string strProg, string strSezione, string strSottoSezione, string strChiave, string strDefault, string strDitta, string strValoreSeAssente)
            => CLE__MENU.GetSetting(oApp, strProg, strSezione, strSottoSezione, strChiave, strDitta, strValoreSeAssente);

        /// <summary>The stand-in's own table of the counters, in the ERP database: the last number of each company, kind, series and year.</summary>
        private const string TabellaNuma = "CREATE TABLE IF NOT EXISTS [erphost_numa] ([codditt] VARCHAR(12) NOT NULL, [tipo] VARCHAR(10) NOT NULL, " +
            "[serie] VARCHAR(10) NOT NULL, [anno] INT NOT NULL, [numero] INT NOT NULL, PRIMARY KEY ([codditt], [tipo], [serie], [anno]))";

        /// <summary>Runs strSql on a counter (@ditta, @tipo, @serie, @anno, @numero) after making the table when it is missing; gives its first value.</summary>
        private object Numa(string strSql, string strDitta, string strTipo, string strSerie, int nAnno, int nNumero, DbConnection dbConn)
        {
            Execute(TabellaNuma);
            return Run(strSql, dbConn, cmd =>
            {
                var p = ((SqlCommand)cmd).Parameters;
                p.AddWithValue("@ditta", strDitta ?? "");
                p.AddWithValue("@tipo", strTipo ?? "");
                p.AddWithValue("@serie", (strSerie ?? "").Trim());
                p.AddWithValue("@anno", nAnno);
                p.AddWithValue("@numero", nNumero);
                return cmd.ExecuteScalar();
            });
        }

        private const string NumaWhere = " WHERE [codditt] = @ditta AND [tipo] = @tipo AND [serie] = @serie AND [anno] = @anno";

        /// <summary>The next number of a counter (company, kind, series, year): the last one recorded in the database, plus one.</summary>
        public virtual int LegNuma(string strDitta, string strTipo, string strSerie, int nAnno, bool bBlocca)
            => CLN__STD.NTSCInt(Numa("SELECT [numero] FROM [erphost_numa]" + NumaWhere, strDitta, strTipo, strSerie, nAnno, 0, null)) + 1;

        /// <summary>Records nNumero in the database as the last number of the counter and gives it back.</summary>
        public virtual int AggNuma(string strDitta, string strTipo, string strSerie, int nAnno, int nNumero, bool b1, bool b2, ref string strErr, DbConnection dbConn = null)
        {
            Numa("DELETE FROM [erphost_numa]" + NumaWhere + "; INSERT INTO [erphost_numa] ([codditt], [tipo], [serie], [anno], [numero]) VALUES (@ditta, @tipo, @serie, @anno, @numero)",
                strDitta, strTipo, strSerie, nAnno, nNumero, dbConn);
            return nNumero;
        }

        /// <summary>A setting of company strDitta.</summary>
        public virtual string GetSettingBusDitt(string strDitta, string strProg, string strSezione, string strSottoSezione, string strChiave, string strDefault, string strX, string strValoreSeAssente)
            => CLE__MENU.GetSetting(oApp, strProg, strSezione, strSottoSezione, strChiave, strDitta, strValoreSeAssente);

        public virtual bool SaveSettingBus(string strProg, string strSezione, string strSottoSezione, string strChiave, string strValore, string strDitta, object o1, object o2, object o3)
            => CLE__MENU.SaveSetting(oApp, strProg, strSezione, strSottoSezione, strChiave, strValore, strDitta);
    }
}
