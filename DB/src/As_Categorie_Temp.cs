using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace DB
{
    /// <summary>
    /// Entity type that maps to the Microsoft SQL Server table [AS_Categorie_Temp].
    /// </summary>
    public class AS_Categorie_Temp : EntityGeneric
    {
        #region Constructors

        private Nullable<int> _instid;/*  PRIMARY KEY*/
        private Nullable<int> _CodCategoria;
        private Nullable<int> _CodTipoDocumento;
        private String _CodClasseRaggruppamento;
        private bool _IsNew;



        #endregion

        #region Public Properties
        /// <summary>
        /// Get/Sets the value of the [instid] property.
        /// </summary>
        public Nullable<int> instid { get { return _instid; } set { _instid = value; } }

        /// <summary>
        /// Get/Sets the value of the [CodCategoria] property.
        /// </summary>
        public Nullable<int> CodCategoria { get { return _CodCategoria; } set { _CodCategoria = value; } }

        /// <summary>
        /// Get/Sets the value of the [CodTipoDocumento] property.
        /// </summary>
        public Nullable<int> CodTipoDocumento { get { return _CodTipoDocumento; } set { _CodTipoDocumento = value; } }

        /// <summary>
        /// Get/Sets the value of the [CodClasseRaggruppamento] property.
        /// </summary>
        public String CodClasseRaggruppamento { get { return _CodClasseRaggruppamento; } set { _CodClasseRaggruppamento = value; } }
        #endregion


        /// <summary>
        /// Return the value associated with the column: [instid].
        /// return 0 if value is null
        /// </summary>
        public int NN_instid { get { try { return Convert.ToInt32(_instid); } catch { return 0; } } }

        /// <summary>
        /// Return the value associated with the column: [CodCategoria].
        /// return 0 if value is null
        /// </summary>
        public int NN_CodCategoria { get { try { return Convert.ToInt32(_CodCategoria); } catch { return 0; } } }

        /// <summary>
        /// Return the value associated with the column: [CodTipoDocumento].
        /// return 0 if value is null
        /// </summary>
        public int NN_CodTipoDocumento { get { try { return Convert.ToInt32(_CodTipoDocumento); } catch { return 0; } } }



        /// <summary>
        /// Determines whether or not an object is new.
        /// </summary>
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        /// <summary>
        /// Constructor for AS_Categorie_Temp
        /// </summary>
        public AS_Categorie_Temp()
        {
            _IsNew = true;
            _CodCategoria = 0;
            _CodTipoDocumento = 0;
            _CodClasseRaggruppamento = "";
        }

        /// <summary>
        /// Loads an instance of AS_Categorie_Temp from a SqlDataReader.
        /// </summary>
        /// <returns>An instance of AS_Categorie_Temp.</returns>
        private static AS_Categorie_Temp GetByReaderRow(SqlDataReader rd)
        {
            AS_Categorie_Temp ent = new AS_Categorie_Temp();
            if (rd["instid"] != DBNull.Value)
            {
                ent.instid = Convert.ToInt32(rd["instid"]);
            }
            if (rd["CodCategoria"] != DBNull.Value)
            {
                ent.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            }
            if (rd["CodTipoDocumento"] != DBNull.Value)
            {
                ent.CodTipoDocumento = Convert.ToInt32(rd["CodTipoDocumento"]);
            }
            if (rd["CodClasseRaggruppamento"] != DBNull.Value)
            {
                ent.CodClasseRaggruppamento = Convert.ToString(rd["CodClasseRaggruppamento"]);
            } ent.IsNew = false;
            return ent;
        }

        /// <summary>
        /// Returns all rows from the AS_Categorie_Temp table that match the criteria 'No criteria'.
        /// </summary>
        public static AS_Categorie_Temp_Collection GetAllCollection()
        {
            return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_Categorie_Temp "));
        }

        /// <summary>
        /// Returns all rows from the AS_Categorie_Temp table ordered by the param passed in, or default order if no param is specified.
        /// </summary>
        public static AS_Categorie_Temp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM AS_Categorie_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Returns all rows from the AS_Categorie_Temp table that match the criteria 'No criteria'.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_Categorie_Temp");
        }

        /// <summary>
        /// Returns all rows from the AS_Categorie_Temp table ordered by the param passed in, or default order if no param is specified..
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_Categorie_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Accepts only column lists made of names, commas, dots, brackets and sort keywords.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            if (String.IsNullOrEmpty(ColsOrder)) return Columns.instid;
            return ColsOrder;
        }

        /// <summary>
        /// Gets a AS_Categorie_Temp_Collection collection based on a SqlCommand.
        /// </summary>
        /// <param name="cmd">A SqlCommand object that represents a SQL command to pass to the database.</param>
        /// <returns>An AS_Categorie_Temp_Collection filled with AS_Categorie_Temp</returns>
        public static AS_Categorie_Temp_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {
            AS_Categorie_Temp_Collection collection = new AS_Categorie_Temp_Collection();
            SqlConnection myConnection = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = myConnection;
            myConnection.Open();
            bool leggiPaginazione = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (leggiPaginazione == true)
                    {
                        leggiPaginazione = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlExc)
            {
                throw new Exception(sqlExc.Message, sqlExc);
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                myConnection.Close();
                myConnection.Dispose();
            }
            return collection;
        }

        /// <summary>
        /// Gets an instance of AS_Categorie_Temp based on its primary key.
        /// </summary>
        /// <param name="par_instid">Primary Key.</param>
        /// <returns>An instance of AS_Categorie_Temp.</returns>
        public static AS_Categorie_Temp GetByPk(object par_instid)
        {
            AS_Categorie_Temp_Query query = new AS_Categorie_Temp_Query();
            query.AddWhereUguale("instid", par_instid);
            AS_Categorie_Temp_Collection coll = query.GetCollection();
            if (coll.Count > 0) return coll[0];
            return null;
        }

        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {
            SqlParameter par;

            if (!_instid.HasValue)
            {
                par = new SqlParameter("@instid", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@instid", _instid);
            }
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            if (!_CodCategoria.HasValue)
            {
                par = new SqlParameter("@CodCategoria", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            if (!_CodTipoDocumento.HasValue)
            {
                par = new SqlParameter("@CodTipoDocumento", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
            }
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);

            if (_CodClasseRaggruppamento == null)
            {
                par = new SqlParameter("@CodClasseRaggruppamento", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@CodClasseRaggruppamento", _CodClasseRaggruppamento);
            }
            par.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par);
        }

        public System.Data.SqlClient.SqlCommand GetInsertCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_Categorie_Temp(instid, CodCategoria, CodTipoDocumento, CodClasseRaggruppamento) VALUES (@instid, @CodCategoria, @CodTipoDocumento, @CodClasseRaggruppamento)";
            return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        public System.Data.SqlClient.SqlCommand GetUpdateCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "UPDATE AS_Categorie_Temp SET CodCategoria = @CodCategoria,CodTipoDocumento = @CodTipoDocumento,CodClasseRaggruppamento = @CodClasseRaggruppamento WHERE instid = @instid";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            SqlParameter par;

            if (!_instid.HasValue)
            {
                par = new SqlParameter("@instid", System.DBNull.Value);
            }
            else
            {
                par = new SqlParameter("@instid", _instid);
            }
            par.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par);
            cmd.CommandText = "DELETE AS_Categorie_Temp WHERE instid = @instid";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Inserts or Updates, based on the value of the IsNew property.
        /// When saving, this method checks to see if the object is new, then
        /// saves accordingly.  This provides the most simple interface for
        /// saving an object to the database (though it may not always be the
        /// most efficient way).
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
                this.IsNew = false;
            }
            else
            {
                this.Update();
            }
        }

        public System.Data.SqlClient.SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_CodClasseRaggruppamento) && _CodClasseRaggruppamento.Length > 15)
            {
                throw new Exception("Campo CodClasseRaggruppamento: la lunghezza eccede i 15 caratteri consentiti");
            }
        }

        #region Column Names
        /// <summary>
        /// Defines the column names for the AS_Categorie_Temp table.
        /// </summary>
        public struct Columns
        {
            public const string instid = "instid";
            public const string CodCategoria = "CodCategoria";
            public const string CodTipoDocumento = "CodTipoDocumento";
            public const string CodClasseRaggruppamento = "CodClasseRaggruppamento";
        }
        #endregion
    }
}
