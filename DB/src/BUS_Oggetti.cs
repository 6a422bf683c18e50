/*
 * Maps rows of the BUS_Oggetti table to BUS_Oggetti objects, writes them back, and computes a
 * NomeFascicolo string by calling a SQL Server function whose name a row stores. Reads go either
 * through BUS_Oggetti_Query or through raw SELECT commands handed to GetByDataReader, which turns
 * each reader row into an object with GetByReaderRow and marks it as not new. Writes go through
 * AddParameters, which binds all 25 string fields as NVarChar after Verifica has checked the same
 * maximum lengths that GetLength reports. Save chooses insert or update from IsNew. Sort lists
 * supplied by callers pass through ValidaOrdinamento before they enter an ORDER BY clause.
 * GetNomeFascicolo reads the function's schema and parameters from the catalog views of database
 * idDb, binds values from a dictionary by parameter name, and runs the function as a scalar
 * SELECT.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using Utility;

namespace DB
{
    /// <summary>
    /// Each instance holds one table row as 25 string fields plus the IsNew flag. Static members
    /// read rows and build collections; instance members build or run the insert, update and delete
    /// commands for the current field values.
    /// </summary>
    public class BUS_Oggetti : EntityGeneric
    {
        #region Internal Per Paginazione - NON MODIFICARE
        /// <summary>
        /// The constants double as the list of allowed sort columns, because ValidaOrdinamento
        /// collects them by reflection. A column added here becomes sortable, and also needs a
        /// field, a reader mapping, a parameter and a slot in the INSERT and UPDATE texts.
        /// </summary>
        public struct Columns{
					public const string Codice = "Codice";
					public const string Descrizione = "Descrizione";
					public const string Visibile = "Visibile";
					public const string TabellaGestionale = "TabellaGestionale";
					public const string Fl_Diff = "Fl_Diff";
					public const string AmmetteSerie = "AmmetteSerie";
					public const string AmmetteTipoDoc = "AmmetteTipoDoc";
					public const string AmmetteArchAuto = "AmmetteArchAuto";
					public const string AmmetteFascAuto = "AmmetteFascAuto";
					public const string CampiSalvataggioDoc = "CampiSalvataggioDoc";
					public const string AmmetteArchConBarcode = "AmmetteArchConBarcode";
					public const string AmmetteRegistro = "AmmetteRegistro";
					public const string CampoRicerca = "CampoRicerca";
					public const string CampoTipoDoc = "CampoTipoDoc";
					public const string CampoSerie = "CampoSerie";
					public const string AmmetteWhere = "AmmetteWhere";
					public const string FunzioneNomeFascicolo = "FunzioneNomeFascicolo";
					public const string CampoRegistro = "CampoRegistro";
					public const string DescNomeCampoTabPrincipale = "DescNomeCampoTabPrincipale";
					public const string DescTabDecodifica = "DescTabDecodifica";
					public const string DescKeyTabDecodifica = "DescKeyTabDecodifica";
					public const string DescNomeCampoTabDecodifica = "DescNomeCampoTabDecodifica";
					public const string DescNomeCampoRestituito = "DescNomeCampoRestituito";
					public const string SelectCampiAggiuntivi = "SelectCampiAggiuntivi";
					public const string WhereFiltro = "WhereFiltro";
		}
        #endregion

        #region Dichiarazione Variabili Interne

        /// <summary>
        /// Each field mirrors the table column of the same name. A null field is sent to the
        /// database as DBNull by AddParameters. Verifica skips null and empty values, so they never
        /// fail the length check.
        /// </summary>
        private string _Codice;
        private string _Descrizione;
        private string _Visibile;
        private string _TabellaGestionale;
        private string _Fl_Diff;
        private string _AmmetteSerie;
        private string _AmmetteTipoDoc;
        private string _AmmetteArchAuto;
        private string _AmmetteFascAuto;
        private string _CampiSalvataggioDoc;
        private string _AmmetteArchConBarcode;
        private string _AmmetteRegistro;
        private string _CampoRicerca;
        private string _CampoTipoDoc;
        private string _CampoSerie;
        private string _AmmetteWhere;
        private string _FunzioneNomeFascicolo;
        private string _CampoRegistro;
        private string _DescNomeCampoTabPrincipale;
        private string _DescTabDecodifica;
        private string _DescKeyTabDecodifica;
        private string _DescNomeCampoTabDecodifica;
        private string _DescNomeCampoRestituito;
        private string _SelectCampiAggiuntivi;
        private string _WhereFiltro;

        /// <summary>
        /// True for objects built by the constructor and false for objects read from the database.
        /// Save and GetSaveCommand use it to choose INSERT or UPDATE.
        /// </summary>
        private bool _IsNew;

        #endregion

        #region Proprietà
        public string Codice
        {
            set { _Codice = value; }
            get { return _Codice; }
        }
        public string Descrizione
        {
            set { _Descrizione = value; }
            get { return _Descrizione; }
        }
        public string Visibile
        {
            set { _Visibile = value; }
            get { return _Visibile; }
        }
        public string TabellaGestionale
        {
            set { _TabellaGestionale = value; }
            get { return _TabellaGestionale; }
        }
        public string Fl_Diff
        {
            set { _Fl_Diff = value; }
            get { return _Fl_Diff; }
        }
        public string AmmetteSerie
        {
            set { _AmmetteSerie = value; }
            get { return _AmmetteSerie; }
        }
        public string AmmetteTipoDoc
        {
            set { _AmmetteTipoDoc = value; }
            get { return _AmmetteTipoDoc; }
        }
        public string AmmetteArchAuto
        {
            set { _AmmetteArchAuto = value; }
            get { return _AmmetteArchAuto; }
        }
        public string AmmetteFascAuto
        {
            set { _AmmetteFascAuto = value; }
            get { return _AmmetteFascAuto; }
        }
        public string CampiSalvataggioDoc
        {
            set { _CampiSalvataggioDoc = value; }
            get { return _CampiSalvataggioDoc; }
        }
        public string AmmetteArchConBarcode
        {
            set { _AmmetteArchConBarcode = value; }
            get { return _AmmetteArchConBarcode; }
        }
        public string AmmetteRegistro
        {
            set { _AmmetteRegistro = value; }
            get { return _AmmetteRegistro; }
        }
        public string CampoRicerca
        {
            set { _CampoRicerca = value; }
            get { return _CampoRicerca; }
        }
        public string CampoTipoDoc
        {
            set { _CampoTipoDoc = value; }
            get { return _CampoTipoDoc; }
        }
        public string CampoSerie
        {
            set { _CampoSerie = value; }
            get { return _CampoSerie; }
        }
        public string AmmetteWhere
        {
            set { _AmmetteWhere = value; }
            get { return _AmmetteWhere; }
        }
        public string FunzioneNomeFascicolo
        {
            set { _FunzioneNomeFascicolo = value; }
            get { return _FunzioneNomeFascicolo; }
        }
        public string CampoRegistro
        {
            set { _CampoRegistro = value; }
            get { return _CampoRegistro; }
        }
        public string DescNomeCampoTabPrincipale
        {
            set { _DescNomeCampoTabPrincipale = value; }
            get { return _DescNomeCampoTabPrincipale; }
        }
        public string DescTabDecodifica
        {
            set { _DescTabDecodifica = value; }
            get { return _DescTabDecodifica; }
        }
        public string DescKeyTabDecodifica
        {
            set { _DescKeyTabDecodifica = value; }
            get { return _DescKeyTabDecodifica; }
        }
        public string DescNomeCampoTabDecodifica
        {
            set { _DescNomeCampoTabDecodifica = value; }
            get { return _DescNomeCampoTabDecodifica; }
        }
        public string DescNomeCampoRestituito
        {
            set { _DescNomeCampoRestituito = value; }
            get { return _DescNomeCampoRestituito; }
        }
        public string SelectCampiAggiuntivi
        {
            set { _SelectCampiAggiuntivi = value; }
            get { return _SelectCampiAggiuntivi; }
        }
        public string WhereFiltro
        {
            set { _WhereFiltro = value; }
            get { return _WhereFiltro; }
        }

        /// <summary>
        /// Public so that callers can force an update or an insert regardless of where the object
        /// came from.
        /// </summary>
        public bool IsNew
        {
            set { _IsNew = value; }
            get { return _IsNew; }
        }
        #endregion

        #region Costruttori
        /// <summary>
        /// Flag fields start with one-character "S"/"N" defaults and text fields start as empty
        /// strings. Codice, FunzioneNomeFascicolo, CampoRegistro and the other Campo and Desc
        /// fields stay null, so they are written as NULL unless a caller sets them.
        /// </summary>
        public BUS_Oggetti()
        {
            _IsNew = true;

            _Descrizione = "";
            _Visibile = "S";
            _TabellaGestionale = "";
            _Fl_Diff = "N";
            _AmmetteSerie = "S";
            _AmmetteTipoDoc = "S";
            _AmmetteArchAuto = "N";
            _AmmetteFascAuto = "N";
            _CampiSalvataggioDoc = "";
            _AmmetteArchConBarcode = "N";
            _AmmetteRegistro = "N";
            _AmmetteWhere = "N";
            _SelectCampiAggiuntivi = "";
            _WhereFiltro = "";
        }
        #endregion

        #region Metodi Generici
        /// <summary>
        /// Reads all 25 columns by name, so the reader's result set must contain every one of them.
        /// A missing column makes the SqlDataReader indexer throw. A NULL column leaves the
        /// constructor default in place: a NULL Visibile, for example, reads back as "S", not as
        /// null.
        /// </summary>
        private static BUS_Oggetti GetByReaderRow(SqlDataReader rd)
        {
            BUS_Oggetti EntityBUS_Oggetti = new BUS_Oggetti();

            if (rd["Codice"] != DBNull.Value)
                EntityBUS_Oggetti.Codice = Convert.ToString(rd["Codice"]);

            if (rd["Descrizione"] != DBNull.Value)
                EntityBUS_Oggetti.Descrizione = Convert.ToString(rd["Descrizione"]);

            if (rd["Visibile"] != DBNull.Value)
                EntityBUS_Oggetti.Visibile = Convert.ToString(rd["Visibile"]);

            if (rd["TabellaGestionale"] != DBNull.Value)
                EntityBUS_Oggetti.TabellaGestionale = Convert.ToString(rd["TabellaGestionale"]);

            if (rd["Fl_Diff"] != DBNull.Value)
                EntityBUS_Oggetti.Fl_Diff = Convert.ToString(rd["Fl_Diff"]);

            if (rd["AmmetteSerie"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteSerie = Convert.ToString(rd["AmmetteSerie"]);

            if (rd["AmmetteTipoDoc"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteTipoDoc = Convert.ToString(rd["AmmetteTipoDoc"]);

            if (rd["AmmetteArchAuto"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteArchAuto = Convert.ToString(rd["AmmetteArchAuto"]);

            if (rd["AmmetteFascAuto"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteFascAuto = Convert.ToString(rd["AmmetteFascAuto"]);

            if (rd["CampiSalvataggioDoc"] != DBNull.Value)
                EntityBUS_Oggetti.CampiSalvataggioDoc = Convert.ToString(rd["CampiSalvataggioDoc"]);

            if (rd["AmmetteArchConBarcode"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteArchConBarcode = Convert.ToString(rd["AmmetteArchConBarcode"]);

            if (rd["AmmetteRegistro"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteRegistro = Convert.ToString(rd["AmmetteRegistro"]);

            if (rd["CampoRicerca"] != DBNull.Value)
                EntityBUS_Oggetti.CampoRicerca = Convert.ToString(rd["CampoRicerca"]);

            if (rd["CampoTipoDoc"] != DBNull.Value)
                EntityBUS_Oggetti.CampoTipoDoc = Convert.ToString(rd["CampoTipoDoc"]);

            if (rd["CampoSerie"] != DBNull.Value)
                EntityBUS_Oggetti.CampoSerie = Convert.ToString(rd["CampoSerie"]);

            if (rd["AmmetteWhere"] != DBNull.Value)
                EntityBUS_Oggetti.AmmetteWhere = Convert.ToString(rd["AmmetteWhere"]);

            if (rd["FunzioneNomeFascicolo"] != DBNull.Value)
                EntityBUS_Oggetti.FunzioneNomeFascicolo = Convert.ToString(rd["FunzioneNomeFascicolo"]);

            if (rd["CampoRegistro"] != DBNull.Value)
                EntityBUS_Oggetti.CampoRegistro = Convert.ToString(rd["CampoRegistro"]);

            if (rd["DescNomeCampoTabPrincipale"] != DBNull.Value)
                EntityBUS_Oggetti.DescNomeCampoTabPrincipale = Convert.ToString(rd["DescNomeCampoTabPrincipale"]);

            if (rd["DescTabDecodifica"] != DBNull.Value)
                EntityBUS_Oggetti.DescTabDecodifica = Convert.ToString(rd["DescTabDecodifica"]);

            if (rd["DescKeyTabDecodifica"] != DBNull.Value)
                EntityBUS_Oggetti.DescKeyTabDecodifica = Convert.ToString(rd["DescKeyTabDecodifica"]);

            if (rd["DescNomeCampoTabDecodifica"] != DBNull.Value)
                EntityBUS_Oggetti.DescNomeCampoTabDecodifica = Convert.ToString(rd["DescNomeCampoTabDecodifica"]);

            if (rd["DescNomeCampoRestituito"] != DBNull.Value)
                EntityBUS_Oggetti.DescNomeCampoRestituito = Convert.ToString(rd["DescNomeCampoRestituito"]);

            if (rd["SelectCampiAggiuntivi"] != DBNull.Value)
                EntityBUS_Oggetti.SelectCampiAggiuntivi = Convert.ToString(rd["SelectCampiAggiuntivi"]);

            if (rd["WhereFiltro"] != DBNull.Value)
                EntityBUS_Oggetti.WhereFiltro = Convert.ToString(rd["WhereFiltro"]);

            // Marks the object as loaded, so a later Save runs an UPDATE keyed on Codice instead
            // of an INSERT.
            EntityBUS_Oggetti.IsNew = false;
            return EntityBUS_Oggetti;
        }
        #endregion

        #region	Metodi GetAll

        /// <summary>
        /// The plain SELECT has no totaleRigheQuery column, so GetByDataReader leaves
        /// TotaleRighePerPaginazione unset for this collection.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllCollection()
        {
            SqlCommand cmdSelect = new SqlCommand(@"SELECT * FROM BUS_Oggetti ");

            return GetByDataReader(cmdSelect);
        }

        /// <summary>
        /// The order list is rewritten by ValidaOrdinamento before concatenation. An invalid list
        /// throws ArgumentException before any command is run.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            SqlCommand cmdSelect = new SqlCommand(@"SELECT * FROM BUS_Oggetti ORDER BY " + ValidaOrdinamento(ColsOrder) + @" ");

            return GetByDataReader(cmdSelect);
        }

        /// <summary>
        /// Returns raw rows as a DataTable through TnetSql without mapping them to BUS_Oggetti
        /// objects, so the constructor defaults do not apply and NULLs stay DBNull.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader(@"SELECT * FROM BUS_Oggetti");
        }

        /// <summary>
        /// Same validation as GetAllCollection_Ord, but the result is a DataTable.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader(@"SELECT * FROM BUS_Oggetti ORDER BY " + ValidaOrdinamento(ColsOrder) + @" ");
        }

        /// <summary>
        /// Accepts a comma-separated list of "column [ASC|DESC]" items and rebuilds it from the
        /// Columns names. Example: " descrizione desc,[Codice]" is split into " descrizione desc"
        /// and "[Codice]". The first item becomes "[Descrizione] DESC" with the constant's casing.
        /// The second loses its brackets, matches Codice and becomes "[Codice]". The result is
        /// "[Descrizione] DESC, [Codice]". Null, blank, empty items such as a trailing comma,
        /// unknown names, more than two tokens and any direction other than ASC or DESC all throw
        /// ArgumentException.
        /// </summary>
        private static string ValidaOrdinamento(string ColsOrder)
        {
            if (string.IsNullOrWhiteSpace(ColsOrder))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");

            // GetRawConstantValue reads each const string in Columns, giving the 25 column names
            // that can be matched.
            List<string> colonne = typeof(Columns).GetFields(BindingFlags.Public | BindingFlags.Static)
                .Select(f => Convert.ToString(f.GetRawConstantValue())).ToList();

            List<string> parti = new List<string>();
            foreach (string item in ColsOrder.Split(','))
            {
                // Splits on spaces and tabs and drops empty entries, so "Codice   DESC" gives two
                // tokens. An empty item gives zero tokens and is rejected just below.
                string[] token = item.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (token.Length < 1 || token.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + item, "ColsOrder");

                // Surrounding square brackets are stripped before the lookup, so "[Codice]" and
                // "Codice" are both accepted. Brackets are added back when the item is rebuilt.
                string nome = token[0].Trim('[', ']');
                // The comparison ignores case, but the stored constant is what gets emitted. Text
                // that is not a known column name never reaches the SQL.
                string colonna = colonne.FirstOrDefault(c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null)
                    throw new ArgumentException("Colonna di ordinamento non valida: " + nome, "ColsOrder");

                // With no direction token, the item is emitted without ASC or DESC, and SQL Server
                // then sorts that column ascending.
                string direzione = "";
                if (token.Length == 2)
                {
                    if (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase))
                        direzione = " ASC";
                    else if (string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        direzione = " DESC";
                    else
                        throw new ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
                }

                // Rebuilds the item from the matched column name and the normalized direction, so
                // the caller's original text is not reused.
                parti.Add("[" + colonna + "]" + direzione);
            }
            // Items keep the caller's order, which sets the sort precedence.
            return string.Join(", ", parti);
        }

        #endregion

        #region Metodi Generici

        /// <summary>
        /// Opens a new connection from TnetSql.ConnectionString, attaches it to the caller's
        /// command, and streams every row through GetByReaderRow. The command only needs its text
        /// and parameters set. The reader and connection are closed in the finally block, whether
        /// the loop completes or throws.
        /// </summary>
        public static BUS_Oggetti_Collection GetByDataReader(SqlCommand cmd)
        {
            BUS_Oggetti_Collection coll = new BUS_Oggetti_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            // Makes sure the pagination total is read once, from the first row only; paged queries
            // repeat the same total on every row.
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (first == true)
                    {
                        first = false;

                        // Queries without a totaleRigheQuery column throw here, and the empty
                        // catch ignores that, so plain selects and paged selects share this
                        // method. The cast also requires the value to be a boxed int; any other
                        // type is silently ignored too.
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    // Rows are added in reader order, so any ORDER BY in the command decides the
                    // order of the collection.
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // A SqlException is rethrown as a plain Exception with the same message and the
                // original as InnerException. Callers catching SqlException therefore have to look
                // at InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection, and only if ExecuteReader actually
                // returned one.
                if (rd != null && rd.IsClosed == false)
                    rd.Close();

                conn.Close();
                conn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// Returns the first object whose Codice equals the argument, or null when none matches.
        /// The filter is built by BUS_Oggetti_Query.AddWhereUguale.
        /// </summary>
        public static BUS_Oggetti GetByPk(Object par_Codice)
        {
            BUS_Oggetti_Query myQuery = new BUS_Oggetti_Query();
            myQuery.AddWhereUguale(BUS_Oggetti.Columns.Codice, par_Codice);

            BUS_Oggetti_Collection objects = myQuery.GetCollection();

            if (objects.Count > 0)
                return objects[0];
            else
                return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parameter = null;

            if (_Codice == null)
                parameter = new SqlParameter("@Codice", DBNull.Value);
            else
                parameter = new SqlParameter("@Codice", _Codice);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_Descrizione == null)
                parameter = new SqlParameter("@Descrizione", DBNull.Value);
            else
                parameter = new SqlParameter("@Descrizione", _Descrizione);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_Visibile == null)
                parameter = new SqlParameter("@Visibile", DBNull.Value);
            else
                parameter = new SqlParameter("@Visibile", _Visibile);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_TabellaGestionale == null)
                parameter = new SqlParameter("@TabellaGestionale", DBNull.Value);
            else
                parameter = new SqlParameter("@TabellaGestionale", _TabellaGestionale);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_Fl_Diff == null)
                parameter = new SqlParameter("@Fl_Diff", DBNull.Value);
            else
                parameter = new SqlParameter("@Fl_Diff", _Fl_Diff);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteSerie == null)
                parameter = new SqlParameter("@AmmetteSerie", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteSerie", _AmmetteSerie);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteTipoDoc == null)
                parameter = new SqlParameter("@AmmetteTipoDoc", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteTipoDoc", _AmmetteTipoDoc);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteArchAuto == null)
                parameter = new SqlParameter("@AmmetteArchAuto", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteArchAuto", _AmmetteArchAuto);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteFascAuto == null)
                parameter = new SqlParameter("@AmmetteFascAuto", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteFascAuto", _AmmetteFascAuto);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_CampiSalvataggioDoc == null)
                parameter = new SqlParameter("@CampiSalvataggioDoc", DBNull.Value);
            else
                parameter = new SqlParameter("@CampiSalvataggioDoc", _CampiSalvataggioDoc);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteArchConBarcode == null)
                parameter = new SqlParameter("@AmmetteArchConBarcode", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteArchConBarcode", _AmmetteArchConBarcode);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteRegistro == null)
                parameter = new SqlParameter("@AmmetteRegistro", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteRegistro", _AmmetteRegistro);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_CampoRicerca == null)
                parameter = new SqlParameter("@CampoRicerca", DBNull.Value);
            else
                parameter = new SqlParameter("@CampoRicerca", _CampoRicerca);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_CampoTipoDoc == null)
                parameter = new SqlParameter("@CampoTipoDoc", DBNull.Value);
            else
                parameter = new SqlParameter("@CampoTipoDoc", _CampoTipoDoc);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_CampoSerie == null)
                parameter = new SqlParameter("@CampoSerie", DBNull.Value);
            else
                parameter = new SqlParameter("@CampoSerie", _CampoSerie);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_AmmetteWhere == null)
                parameter = new SqlParameter("@AmmetteWhere", DBNull.Value);
            else
                parameter = new SqlParameter("@AmmetteWhere", _AmmetteWhere);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_FunzioneNomeFascicolo == null)
                parameter = new SqlParameter("@FunzioneNomeFascicolo", DBNull.Value);
            else
                parameter = new SqlParameter("@FunzioneNomeFascicolo", _FunzioneNomeFascicolo);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_CampoRegistro == null)
                parameter = new SqlParameter("@CampoRegistro", DBNull.Value);
            else
                parameter = new SqlParameter("@CampoRegistro", _CampoRegistro);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_DescNomeCampoTabPrincipale == null)
                parameter = new SqlParameter("@DescNomeCampoTabPrincipale", DBNull.Value);
            else
                parameter = new SqlParameter("@DescNomeCampoTabPrincipale", _DescNomeCampoTabPrincipale);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_DescTabDecodifica == null)
                parameter = new SqlParameter("@DescTabDecodifica", DBNull.Value);
            else
                parameter = new SqlParameter("@DescTabDecodifica", _DescTabDecodifica);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_DescKeyTabDecodifica == null)
                parameter = new SqlParameter("@DescKeyTabDecodifica", DBNull.Value);
            else
                parameter = new SqlParameter("@DescKeyTabDecodifica", _DescKeyTabDecodifica);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_DescNomeCampoTabDecodifica == null)
                parameter = new SqlParameter("@DescNomeCampoTabDecodifica", DBNull.Value);
            else
                parameter = new SqlParameter("@DescNomeCampoTabDecodifica", _DescNomeCampoTabDecodifica);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_DescNomeCampoRestituito == null)
                parameter = new SqlParameter("@DescNomeCampoRestituito", DBNull.Value);
            else
                parameter = new SqlParameter("@DescNomeCampoRestituito", _DescNomeCampoRestituito);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_SelectCampiAggiuntivi == null)
                parameter = new SqlParameter("@SelectCampiAggiuntivi", DBNull.Value);
            else
                parameter = new SqlParameter("@SelectCampiAggiuntivi", _SelectCampiAggiuntivi);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            if (_WhereFiltro == null)
                parameter = new SqlParameter("@WhereFiltro", DBNull.Value);
            else
                parameter = new SqlParameter("@WhereFiltro", _WhereFiltro);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

        }

        /// <summary>
        /// Verifica runs first, so a value over its column limit throws before any parameter is
        /// built. The command has no connection; Insert runs it through TnetSql.ExecuteNonQuery,
        /// and other callers can run it themselves.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // The order of the column list and the VALUES list must match, because the parameters
            // are bound by name but placed by position in this statement.
            cmd.CommandText = "INSERT INTO BUS_Oggetti(Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc, AmmetteArchAuto, AmmetteFascAuto, CampiSalvataggioDoc, AmmetteArchConBarcode, AmmetteRegistro, CampoRicerca, CampoTipoDoc, CampoSerie, AmmetteWhere, FunzioneNomeFascicolo, CampoRegistro, DescNomeCampoTabPrincipale, DescTabDecodifica, DescKeyTabDecodifica, DescNomeCampoTabDecodifica, DescNomeCampoRestituito, SelectCampiAggiuntivi, WhereFiltro) VALUES (@Codice, @Descrizione, @Visibile, @TabellaGestionale, @Fl_Diff, @AmmetteSerie, @AmmetteTipoDoc, @AmmetteArchAuto, @AmmetteFascAuto, @CampiSalvataggioDoc, @AmmetteArchConBarcode, @AmmetteRegistro, @CampoRicerca, @CampoTipoDoc, @CampoSerie, @AmmetteWhere, @FunzioneNomeFascicolo, @CampoRegistro, @DescNomeCampoTabPrincipale, @DescTabDecodifica, @DescKeyTabDecodifica, @DescNomeCampoTabDecodifica, @DescNomeCampoRestituito, @SelectCampiAggiuntivi, @WhereFiltro)";

            return cmd;
        }

        /// <summary>
        /// Returns the int produced by TnetSql.ExecuteNonQuery for the insert command. IsNew is
        /// left unchanged.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Built the same way as the insert command. Codice is used only to locate the row, so an
        /// update never changes the key: to change a Codice, delete the row and insert a new one.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);
            cmd.CommandText = @"UPDATE BUS_Oggetti SET Descrizione = @Descrizione,Visibile = @Visibile,TabellaGestionale = @TabellaGestionale,Fl_Diff = @Fl_Diff,AmmetteSerie = @AmmetteSerie,AmmetteTipoDoc = @AmmetteTipoDoc,AmmetteArchAuto = @AmmetteArchAuto,AmmetteFascAuto = @AmmetteFascAuto,CampiSalvataggioDoc = @CampiSalvataggioDoc,AmmetteArchConBarcode = @AmmetteArchConBarcode,AmmetteRegistro = @AmmetteRegistro,CampoRicerca = @CampoRicerca,CampoTipoDoc = @CampoTipoDoc,CampoSerie = @CampoSerie,AmmetteWhere = @AmmetteWhere,FunzioneNomeFascicolo = @FunzioneNomeFascicolo,CampoRegistro = @CampoRegistro,DescNomeCampoTabPrincipale = @DescNomeCampoTabPrincipale,DescTabDecodifica = @DescTabDecodifica,DescKeyTabDecodifica = @DescKeyTabDecodifica,DescNomeCampoTabDecodifica = @DescNomeCampoTabDecodifica,DescNomeCampoRestituito = @DescNomeCampoRestituito,SelectCampiAggiuntivi = @SelectCampiAggiuntivi,WhereFiltro = @WhereFiltro WHERE Codice = @Codice";

            return cmd;
        }

        /// <summary>
        /// Runs the update through TnetSql.ExecuteNonQuery and returns its int result.
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter parameter = null;

            if (_Codice == null)
                parameter = new SqlParameter("@Codice", DBNull.Value);
            else
                parameter = new SqlParameter("@Codice", _Codice);

            parameter.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parameter);

            cmd.CommandText = "DELETE BUS_Oggetti WHERE Codice = @Codice";

            return cmd;
        }

        /// <summary>
        /// Runs the delete command through TnetSql.ExecuteNonQuery and returns its result.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        #endregion

        /// <summary>
        /// Objects from the constructor are inserted and objects from GetByReaderRow are updated,
        /// unless a caller has changed IsNew in between.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }

        /// <summary>
        /// Same choice as Save, but returns the command without running it, so the caller has to
        /// attach a connection.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();

            return GetUpdateCommand();
        }

        /// <summary>
        /// Checks the fields in declaration order and throws on the first value that is too long.
        /// Null and empty values are skipped. Example: a 17-character Codice throws the Codice
        /// message even if later fields are also too long. The limits here must stay equal to those
        /// in GetLength.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 16)
                throw new Exception("Campo Codice: la lunghezza eccede i 16 caratteri consentiti");

            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100)
                throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_Visibile) && _Visibile.Length > 1)
                throw new Exception("Campo Visibile: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_TabellaGestionale) && _TabellaGestionale.Length > 255)
                throw new Exception("Campo TabellaGestionale: la lunghezza eccede i 255 caratteri consentiti");

            if (!string.IsNullOrEmpty(_Fl_Diff) && _Fl_Diff.Length > 1)
                throw new Exception("Campo Fl_Diff: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteSerie) && _AmmetteSerie.Length > 1)
                throw new Exception("Campo AmmetteSerie: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteTipoDoc) && _AmmetteTipoDoc.Length > 1)
                throw new Exception("Campo AmmetteTipoDoc: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteArchAuto) && _AmmetteArchAuto.Length > 1)
                throw new Exception("Campo AmmetteArchAuto: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteFascAuto) && _AmmetteFascAuto.Length > 1)
                throw new Exception("Campo AmmetteFascAuto: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_CampiSalvataggioDoc) && _CampiSalvataggioDoc.Length > 255)
                throw new Exception("Campo CampiSalvataggioDoc: la lunghezza eccede i 255 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteArchConBarcode) && _AmmetteArchConBarcode.Length > 1)
                throw new Exception("Campo AmmetteArchConBarcode: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteRegistro) && _AmmetteRegistro.Length > 1)
                throw new Exception("Campo AmmetteRegistro: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_CampoRicerca) && _CampoRicerca.Length > 30)
                throw new Exception("Campo CampoRicerca: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_CampoTipoDoc) && _CampoTipoDoc.Length > 30)
                throw new Exception("Campo CampoTipoDoc: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_CampoSerie) && _CampoSerie.Length > 30)
                throw new Exception("Campo CampoSerie: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_AmmetteWhere) && _AmmetteWhere.Length > 1)
                throw new Exception("Campo AmmetteWhere: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_FunzioneNomeFascicolo) && _FunzioneNomeFascicolo.Length > 500)
                throw new Exception("Campo FunzioneNomeFascicolo: la lunghezza eccede i 500 caratteri consentiti");

            if (!string.IsNullOrEmpty(_CampoRegistro) && _CampoRegistro.Length > 30)
                throw new Exception("Campo CampoRegistro: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DescNomeCampoTabPrincipale) && _DescNomeCampoTabPrincipale.Length > 30)
                throw new Exception("Campo DescNomeCampoTabPrincipale: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DescTabDecodifica) && _DescTabDecodifica.Length > 30)
                throw new Exception("Campo DescTabDecodifica: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DescKeyTabDecodifica) && _DescKeyTabDecodifica.Length > 30)
                throw new Exception("Campo DescKeyTabDecodifica: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DescNomeCampoTabDecodifica) && _DescNomeCampoTabDecodifica.Length > 30)
                throw new Exception("Campo DescNomeCampoTabDecodifica: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DescNomeCampoRestituito) && _DescNomeCampoRestituito.Length > 30)
                throw new Exception("Campo DescNomeCampoRestituito: la lunghezza eccede i 30 caratteri consentiti");

            if (!string.IsNullOrEmpty(_SelectCampiAggiuntivi) && _SelectCampiAggiuntivi.Length > 500)
                throw new Exception("Campo SelectCampiAggiuntivi: la lunghezza eccede i 500 caratteri consentiti");

            if (!string.IsNullOrEmpty(_WhereFiltro) && _WhereFiltro.Length > 500)
                throw new Exception("Campo WhereFiltro: la lunghezza eccede i 500 caratteri consentiti");

        }


        /// <summary>
        /// Returns the maximum length Verifica enforces for a column name, compared exactly and
        /// with case, or -1 for any other string. Example: "CampoSerie" gives 30, while
        /// "camposerie" gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Codice")
                return 16;
            if (campo == "Descrizione")
                return 100;
            if (campo == "Visibile")
                return 1;
            if (campo == "TabellaGestionale")
                return 255;
            if (campo == "Fl_Diff")
                return 1;
            if (campo == "AmmetteSerie")
                return 1;
            if (campo == "AmmetteTipoDoc")
                return 1;
            if (campo == "AmmetteArchAuto")
                return 1;
            if (campo == "AmmetteFascAuto")
                return 1;
            if (campo == "CampiSalvataggioDoc")
                return 255;
            if (campo == "AmmetteArchConBarcode")
                return 1;
            if (campo == "AmmetteRegistro")
                return 1;
            if (campo == "CampoRicerca")
                return 30;
            if (campo == "CampoTipoDoc")
                return 30;
            if (campo == "CampoSerie")
                return 30;
            if (campo == "AmmetteWhere")
                return 1;
            if (campo == "FunzioneNomeFascicolo")
                return 500;
            if (campo == "CampoRegistro")
                return 30;
            if (campo == "DescNomeCampoTabPrincipale")
                return 30;
            if (campo == "DescTabDecodifica")
                return 30;
            if (campo == "DescKeyTabDecodifica")
                return 30;
            if (campo == "DescNomeCampoTabDecodifica")
                return 30;
            if (campo == "DescNomeCampoRestituito")
                return 30;
            if (campo == "SelectCampiAggiuntivi")
                return 500;
            if (campo == "WhereFiltro")
                return 500;
            return -1;
        }

        /// <summary>
        /// Returns the objects whose AmmetteFascAuto is exactly "S", or null rather than an empty
        /// collection when none match, so callers must test for null.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllCollectionFascicolazione()
        {
            BUS_Oggetti_Query myQuery = new BUS_Oggetti_Query();
            myQuery.AddWhereUguale(BUS_Oggetti.Columns.AmmetteFascAuto, "S");            

            BUS_Oggetti_Collection objects = myQuery.GetCollection();

            if (objects.Count > 0)
                return objects;
            else
                return null;
        }

        /// <summary>
        /// Dato un database e un Codice Oggetto Gestionale restituisce il Nome del Fascicolo costruito dalla funzione associata all'Oggetto Gestionale
        /// </summary>
        public static bool GetNomeFascicolo(string idDb, string codOggettoGestionale, Dictionary<string, string> ElencoCampi, out string Error, out string NomeFascicolo)
        {
            // Both outputs are cleared first, so a true result with an empty NomeFascicolo means
            // there was nothing to compute: either the object or its function is missing.
            NomeFascicolo = "";
            Error = "";

            // recupero l'oggetto gestionale
            BUS_Oggetti ogg = BUS_Oggetti.GetByPk(codOggettoGestionale);

            // se NON ce l'ho allora non ho nulla da ottenere
            if (ogg == null)
                return true;

            // Se non c'è la funzione FunzioneNomeFascicolo non faccio nulla
            if (string.IsNullOrEmpty(ogg.FunzioneNomeFascicolo))
                return true;

            // Single quotes are doubled because the name is placed inside the string literals of
            // the catalog queries below. The untouched trimmed name is used later in the bracketed
            // call.
            string nomeFunzioneSql = ogg.FunzioneNomeFascicolo.Trim().Replace("'", "''");

            // Recupero lo schema della funzione
            DataTable DT_Risorsa = TnetSql.ExecuteReader(@" SELECT *,SCHEMA_NAME(schema_id) AS schema_name,type_desc FROM sys.objects WHERE type_desc LIKE '%FUNCTION%' and  name='" + nomeFunzioneSql + "'", idDb);

            // A null table and an empty table are reported with the same function-not-found error,
            // which carries the function name and idDb.
            if (DT_Risorsa == null)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_FunzioneNonTrovata, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            if (DT_Risorsa.Rows.Count == 0)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_FunzioneNonTrovata, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            // Only the first matching row is used. Its schema name qualifies the function call
            // built below.
            string SchemaFunzione = DT_Risorsa.Rows[0]["schema_name"].ToString();

            // Recupero il parametro di OUTPUT
            DataTable DT_Param_Out = TnetSql.ExecuteReader(@" SELECT  * FROM    INFORMATION_SCHEMA.PARAMETERS where  PArameter_mode='OUT' and specific_name ='" + nomeFunzioneSql + "'", idDb);

            // SQL Server lists a scalar function's return value as a parameter row with mode OUT,
            // so exactly one OUT row is required. Zero rows and more than one row give different
            // errors.
            if (DT_Param_Out == null)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_ErroreParametriOutFunzione, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            if (DT_Param_Out.Rows.Count == 0)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_ErroreParametriOutFunzione, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            if (DT_Param_Out.Rows.Count > 1)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_ErroreMoltiParametriOutFunzione, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }
            

            // Recupero i parametri richiesti dalla funzione
            DataTable DT_Param_InPut = TnetSql.ExecuteReader(@" SELECT  * FROM    INFORMATION_SCHEMA.PARAMETERS where  PArameter_mode='IN' and specific_name ='" + nomeFunzioneSql + "' order by ordinal_position ", idDb);

            // Input parameters are read in ordinal_position order, which is the order they are
            // written into the call below. A function with no inputs is rejected.
            if (DT_Param_InPut == null)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_NessunParamtroInput, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            if (DT_Param_InPut.Rows.Count == 0)
            {
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_NessunParamtroInput, new string[] { ogg.FunzioneNomeFascicolo.Trim(), idDb });
                return false;
            }

            // Se parametri richiesti dalla funzione sono diversi dai parametri passati saltio il giro
            if (DT_Param_InPut.Rows.Count != ElencoCampi.Count)
            {
                // The function's parameter names are collected only to build the error message
                // when the number of supplied fields differs.
                List<string> ListaCampi = DT_Param_InPut.AsEnumerable().Select(r => r.Field<string>("parameter_name")).ToList();
                             
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_NumeroCampiPassatiDiverso, new string[] { ogg.FunzioneNomeFascicolo.Trim(), codOggettoGestionale, idDb, codOggettoGestionale, ogg.CampiSalvataggioDoc, ogg.FunzioneNomeFascicolo.Trim(), string.Join(", ", ListaCampi.ToArray()) });
                return false;
            }



            // Eseguo la query
            SqlCommand cmd = new SqlCommand();
            // Builds a scalar call such as SELECT [dbo].[fn] ( @Anno , @Numero ), with the schema
            // taken from sys.objects and one SQL placeholder for each input parameter.
            cmd.CommandText = @"SELECT  [" + SchemaFunzione + "].[" + ogg.FunzioneNomeFascicolo.Trim() + @"] ( ";

            // Puts a comma before every placeholder except the first, so the argument list has no
            // leading separator.
            bool prmIsFirst = true;
            foreach (DataRow prm in DT_Param_InPut.Rows)
            {
                // nome Parametro
                string NomeParametro = prm["parameter_name"].ToString();

                // Aggiungo il parametro
                SqlParameter param = new SqlParameter();
                // The SqlParameter keeps the full name, including "@", so it binds to the
                // placeholder just appended to the command text.
                param.ParameterName = NomeParametro ;

                if (!prmIsFirst)
                    cmd.CommandText += " , ";
                else
                    prmIsFirst = false;

                cmd.CommandText += NomeParametro;
                // The "@" is removed so the name can match dictionary keys: "@Anno" is looked up
                // as "Anno". The presence test uses the dictionary's own comparer. The value is
                // then taken from the first key that equals the name once both are trimmed and
                // lower-cased.
                NomeParametro = NomeParametro.Replace("@", "");

                // x sicurezza in caso di differenze di maiuscole e minuscole
                if (!ElencoCampi.Keys.Contains(NomeParametro))
                {
                    Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_CampoNonTrovatoElenco, new string[] { NomeParametro, ogg.FunzioneNomeFascicolo.Trim(), string.Join(", ", ElencoCampi.Keys.ToArray()) });
                    return false;
                }
                else
                    param.Value = ElencoCampi.FirstOrDefault(x => x.Key.Trim().ToLower() == NomeParametro.ToLower().Trim()).Value;

                // Tipo del campo
                string parameter_DataType = prm["Data_Type"].ToString();
                // Maps the catalog's data type text to SqlDbType by case-insensitive enum name,
                // for example "varchar" to VarChar and "int" to Int. A type name with no SqlDbType
                // member of the same name makes Enum.Parse throw here, outside the try block
                // below.
                SqlDbType SqlDbType = (SqlDbType)Enum.Parse(typeof(SqlDbType), parameter_DataType, true);
                
                param.SqlDbType = SqlDbType;

                cmd.Parameters.Add(param);
            }


            // The closing parenthesis is added only after every parameter has been written,
            // completing the SELECT expression.
            cmd.CommandText += " ) ";

            try
            {
                // The call runs on the database named by idDb, the same one whose catalog was read
                // above. Exceptions from inside the function are caught below and returned as
                // Error text.
                object Result = TnetSql.ExecuteScalar(cmd, idDb);

                // Only a null result counts as failure here. Any other object is converted with
                // ToString and returned as the name.
                if (Result != null)
                {
                    NomeFascicolo = Result.ToString();

                    return true;
                }
                else
                {
                    Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_ErroreGenericoRecuperoNome, new string[] { });
                    return false;
                }
            }
            catch (Exception ex)
            {
                // errore nella funzione
                Error = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GetNomeFascicolo_ErroreGenericoRecuperoNome, new string[] { ogg.FunzioneNomeFascicolo.Trim(),  ex.ToString() });
                // The error text includes the function name and the full exception text, so the
                // cause reaches the caller without rethrowing.
                return false;
            }
        }

        /// <summary>
        /// Same filter as GetByPk, but returns the whole matching collection, or null when no row
        /// matches.
        /// </summary>
        public static BUS_Oggetti_Collection GetCollectionByPk(Object par_Codice)
        {
            BUS_Oggetti_Query myQuery = new BUS_Oggetti_Query();
            myQuery.AddWhereUguale(BUS_Oggetti.Columns.Codice, par_Codice);

            BUS_Oggetti_Collection objects = myQuery.GetCollection();

            if (objects.Count > 0)
                return objects;
            else
                return null;
        }

        /// <summary>
        /// Filters on Visibile equal to the given value and sorts by Descrizione. Returns null
        /// instead of an empty collection when nothing matches.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllVisibile(Object par_Visibile)
        {
            BUS_Oggetti_Query myQuery = new BUS_Oggetti_Query();
            myQuery.AddWhereUguale(BUS_Oggetti.Columns.Visibile, par_Visibile);
            myQuery.AddOrderBy(BUS_Oggetti.Columns.Descrizione);

            BUS_Oggetti_Collection objects = myQuery.GetCollection();

            if (objects.Count > 0)
                return objects;
            else
                return null;
        }

        /// <summary>
        /// Returns the next ProgressivoTipo for the given AziendaBusiness and CodOggetto in
        /// BUS_LinkOggettiCategorie. Example: if the highest value is 7, the result is 8. With no
        /// matching rows, MAX is NULL and IsNull gives 1. Quotes in both arguments are doubled
        /// before they are embedded in the literals, and Field&lt;int&gt; requires the expression
        /// to come back as an int.
        /// </summary>
        public static int GetMax(Object par_codAzienda, Object par_codOggetto)
        {
            return Convert.ToInt32(TnetSql.ExecuteReader(@"SELECT IsNull(MAX(ProgressivoTipo)+1,1) FROM BUS_LinkOggettiCategorie WHERE AziendaBusiness = '" + Convert.ToString(par_codAzienda).Replace("'", "''") + "' AND CodOggetto = '" + Convert.ToString(par_codOggetto).Replace("'", "''") + "'").Rows[0].Field<int>(0).ToString());
        }

        /// <summary>
        /// Filters on Fl_Diff equal to the argument and returns null when no row matches, like the
        /// other filtered getters in this class.
        /// </summary>
        public static BUS_Oggetti_Collection GetAllFl_Diff(string par_Fl_Diff)
        {
            BUS_Oggetti_Query myQuery = new BUS_Oggetti_Query();
            myQuery.AddWhereUguale(BUS_Oggetti.Columns.Fl_Diff, par_Fl_Diff);

            BUS_Oggetti_Collection objects = myQuery.GetCollection();

            if (objects.Count > 0)
                return objects;
            else
                return null;
        }
    }
}
