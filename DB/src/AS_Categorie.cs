/*
 * Maps the AS_Categorie table to an entity with insert, update, delete and lookup operations; each
 * row links a category code to a document type code and a grouping class code. Reads end in
 * GetByDataReader, which opens its own connection and turns each row into an object through
 * GetByReaderRow. Writes build parameterised commands through AddParameters, after Verifica has
 * checked the grouping class length, and run them through TnetSql. Save picks insert or update
 * from IsNew, which the constructor sets and GetByReaderRow clears.
 */
using System.Data.SqlClient;
using System.Data;
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using System.IO.Compression;
using System.Text.RegularExpressions;

namespace DB
{
	public class AS_Categorie_Validation
    {
		public AS_Categorie_Validation()
		{
		}
	}

	public class AS_Categorie : EntityGeneric
	{
        private int? _CodCategoria;
        private int? _CodTipoDocumento;
        private string _CodClasseRaggruppamento;
		private bool  _IsNew;

        #region Public properties
        public int? CodCategoria 
		{
			get { return  _CodCategoria; }
			set { _CodCategoria = value; }
        }
        public int? CodTipoDocumento 
		{
			get { return  _CodTipoDocumento; }
			set { _CodTipoDocumento = value; }
        }
        public string CodClasseRaggruppamento
        {
            get { return _CodClasseRaggruppamento; }
            set { _CodClasseRaggruppamento = value; }
        }
        /// <summary>
        /// An unset value gives 0 because Convert.ToInt32 on a null boxed value returns 0; for
        /// example, a CodCategoria of 7 gives 7 and an unset one gives 0.
        /// </summary>
        public int NN_CodCategoria
        {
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
        /// <summary>
        /// Same rule as NN_CodCategoria: an unset CodTipoDocumento reads as 0.
        /// </summary>
        public int NN_CodTipoDocumento
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodTipoDocumento);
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

		#region Construttori
		/// <summary>
		/// CodCategoria is left null, so an Insert without setting it sends NULL for the key.
		/// </summary>
		public AS_Categorie() 
		{
			this._IsNew = true;
            _CodTipoDocumento = 0;
            _CodClasseRaggruppamento = "";
		}
		#endregion

		#region select statics
		/// <summary>
		/// A DBNull column keeps the constructor's default, so a NULL CodTipoDocumento reads back
		/// as 0 and a NULL grouping class as an empty string. Clearing IsNew makes a later Save
		/// update the row instead of inserting it.
		/// </summary>
		private static AS_Categorie GetByReaderRow(SqlDataReader rd)
		{
			AS_Categorie obj = new AS_Categorie();
            if (rd["CodCategoria"] != DBNull.Value)
                obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["CodTipoDocumento"] != DBNull.Value)
                obj.CodTipoDocumento = Convert.ToInt32(rd["CodTipoDocumento"]);
            if (rd["CodClasseRaggruppamento"] != DBNull.Value)
                obj.CodClasseRaggruppamento = Convert.ToString(rd["CodClasseRaggruppamento"]);
            obj.IsNew = false;
			return obj;
		}
		
		public static AS_Categorie_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_Categorie ");	
				
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// ColsOrder goes through CheckColsOrder before it is concatenated into the ORDER BY text,
		/// since column names cannot be passed as SQL parameters.
		/// </summary>
		public static AS_Categorie_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM AS_Categorie ORDER BY " + CheckColsOrder(ColsOrder) + " ");	
				
			return GetByDataReader(cmd);
		}
		
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_Categorie" );
		}
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_Categorie ORDER BY " + CheckColsOrder(ColsOrder) + " " );
		}

		/// <summary>
		/// Accepts comma-separated names made of word characters, dots and square brackets, each
		/// optionally followed by ASC or DESC in any case. For example, "CodTipoDocumento desc,
		/// [CodCategoria]" passes, while input with a semicolon, parentheses or quotes throws
		/// ArgumentException. Null or empty input is returned unchanged.
		/// </summary>
		private static string CheckColsOrder(string colsOrder)
		{
			if (!string.IsNullOrEmpty(colsOrder) && !Regex.IsMatch(colsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return colsOrder;
		}
		
				
		/// <summary>
		/// The command gets a fresh connection built from TnetSql.ConnectionString, replacing any
		/// connection already set on it.
		/// </summary>
		public static AS_Categorie_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{			
			AS_Categorie_Collection coll = new AS_Categorie_Collection();
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader dr = null;
			cmd.Connection = cn;
			cn.Open();
			bool firstRow = true;
			try
			{				
				dr = cmd.ExecuteReader();
				while ( dr.Read() )
				{
					// Only the first row is probed for totaleRigheQuery, the total count carried
					// by paged queries. When that column is missing or not an int, the exception
					// is swallowed and the total stays 0.
					if (firstRow) {
						firstRow = false;
						
						try {
							coll.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"];
						} catch {}
					}
					coll.Add(GetByReaderRow(dr));
				}
			}
			catch (SqlException e) 
			{
				throw new Exception(e.Message, e);
			}
			catch (Exception es) 
			{
				throw new Exception(es.Message, es);
			}
			finally
			{ 
				if ( dr != null && dr.IsClosed == false ) dr.Close();
				cn.Close();
				cn.Dispose();				
			}
			
			return coll;				
		}
		#endregion
		
		#region select SPs	

		/// <summary>
		/// Ricava la classe rappresentativa sulla base della chiave primaria
		/// </summary>
		public static AS_Categorie GetByPk( object par_CodCategoria )
		{
			AS_Categorie_Query taSql = new AS_Categorie_Query();
			taSql.AddWhereUguale("CodCategoria", par_CodCategoria);
			AS_Categorie_Collection coll = taSql.GetCollection();
			if(coll.Count > 0)
				return coll[0];
			else
				return null;
		}
		#endregion
		#region Operazioni Comuni	
		/// <summary>
		/// Adds the three parameters shared by insert and update, in a fixed order. A null property
		/// becomes DBNull.Value, so that column is written as NULL.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			SqlParameter prmCodCategoria;
			if(this._CodCategoria.HasValue == false) 
			{
				prmCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			} else
			{
				prmCodCategoria = new SqlParameter("@CodCategoria", this._CodCategoria);
			}
			prmCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodCategoria);				
			SqlParameter prmCodTipoDocumento;
			if(this._CodTipoDocumento.HasValue == false) 
			{
				prmCodTipoDocumento = new SqlParameter("@CodTipoDocumento", DBNull.Value);
			} else
			{
				prmCodTipoDocumento = new SqlParameter("@CodTipoDocumento", this._CodTipoDocumento);
			}
			prmCodTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodTipoDocumento);						
			SqlParameter prmCodClasseRaggruppamento;
            if (this._CodClasseRaggruppamento == null)
            {
				prmCodClasseRaggruppamento = new SqlParameter("@CodClasseRaggruppamento", DBNull.Value);
			} else
			{
				prmCodClasseRaggruppamento = new SqlParameter("@CodClasseRaggruppamento", this._CodClasseRaggruppamento);
			}
			prmCodClasseRaggruppamento.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(prmCodClasseRaggruppamento);						
		}

		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodClasseRaggruppamento = "CodClasseRaggruppamento";
        }
	
		/// <summary>
		/// Verifica runs first, so an over-long grouping class throws before any command exists.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();				
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);			
			cmd.CommandText = "INSERT INTO AS_Categorie(CodCategoria, CodTipoDocumento, CodClasseRaggruppamento) VALUES (@CodCategoria, @CodTipoDocumento, @CodClasseRaggruppamento)";
			return cmd;
		}
		
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// CodCategoria appears only in the WHERE clause, so this command never changes a
		/// category's code. A null CodCategoria compares as unknown and updates no row.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();				
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE AS_Categorie SET CodTipoDocumento = @CodTipoDocumento,CodClasseRaggruppamento = @CodClasseRaggruppamento WHERE CodCategoria = @CodCategoria";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
		/// <summary>
		/// Needs only CodCategoria and skips Verifica.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter prmCodCategoria;
			if(this._CodCategoria.HasValue == false) 
			{
				prmCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			} else
			{
				prmCodCategoria = new SqlParameter("@CodCategoria", this._CodCategoria);
			}
			prmCodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(prmCodCategoria);											
			cmd.CommandText = "DELETE AS_Categorie WHERE CodCategoria = @CodCategoria";
			return cmd;
		}		
		
		public int Delete()
		{		
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// IsNew is not changed here, so calling Save twice on a newly constructed object runs
		/// Insert twice.
		/// </summary>
		public void Save()
		{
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
        /// Returns the insert or update command without running it and with no connection set.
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
        /// Null passes this check and is later written as NULL.
        /// </summary>
        private void Verifica()
		{
			if (_CodClasseRaggruppamento != null && _CodClasseRaggruppamento.Length > 15)
			{
				throw new Exception("Campo CodClasseRaggruppamento: la lunghezza eccede i 15 caratteri consentiti");
			}
		}
		#endregion

        /// <summary>
        /// Returns true when the category has at least one AS_CampiCategorie field whose
        /// StrutturaProspettive row, matched on CodScheda and NumCampo, has CampoDiSistema = 'S'. A
        /// null table from TnetSql gives false.
        /// </summary>
        public static bool ChekCodCategoriaAssociata(object par_CodCategoria)
        {
            SqlCommand cmd = new SqlCommand(@" SELECT   AS_CampiCategorie.CodCategoria, AS_CampiCategorie.CodCampoCategoria, AS_CampiCategorie.CodCampoTipoDocumento, StrutturaProspettive.CampoDiSistema  FROM            AS_CampiCategorie INNER JOIN            StrutturaProspettive  ON AS_CampiCategorie.CodCategoria = StrutturaProspettive.CodScheda AND AS_CampiCategorie.CodCampoCategoria = StrutturaProspettive.NumCampo  WHERE        (AS_CampiCategorie.CodCategoria = @CodCategoria) AND (StrutturaProspettive.CampoDiSistema = N'S') ");
            SqlParameter prmCodCategoria = new SqlParameter("@CodCategoria", par_CodCategoria); prmCodCategoria.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(prmCodCategoria);

            System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
                return true;
            else
                return false;
        }
        public static AS_Categorie GetByCodCategoria( object par_CodCategoria )
		{
			AS_Categorie_Query taSql = new AS_Categorie_Query();
			taSql.AddWhereUguale("CodCategoria", par_CodCategoria);
			AS_Categorie_Collection coll = taSql.GetCollection();
			if(coll.Count > 0)
				return coll[0];
			else
				return null;
		}
        /// <summary>
        /// Returns null rather than an empty collection when nothing matches, so callers must test
        /// for null before iterating.
        /// </summary>
        public static AS_Categorie_Collection GetByCodClasseRaggruppamento( object par_CodClasseRaggruppamento )
        {
            AS_Categorie_Query taSql = new AS_Categorie_Query();
            taSql.AddWhereUguale("CodClasseRaggruppamento", par_CodClasseRaggruppamento);
            AS_Categorie_Collection coll = taSql.GetCollection();
            if(coll.Count > 0)
                return coll;
            else
                return null;
        }
        public static AS_Categorie_Collection GetByCodTipoDocumento(object par_CodTipoDocumento)
        {
            AS_Categorie_Query taSql = new AS_Categorie_Query();
            taSql.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
            AS_Categorie_Collection coll = taSql.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

        /// <summary>
        /// Matches categories to TestataProspettiva on Codice and keeps distinct descriptions; a
        /// null table gives an empty list.
        /// </summary>
        public static List<string> GetDescrizioneCategorieByTipoDocumento(object par_CodTipoDocumento)
        {
            SqlCommand cmd = new SqlCommand(@"SELECT    distinct TestataProspettiva.Descrizione  FROM AS_Categorie  INNER JOIN TestataProspettiva ON AS_Categorie.CodCategoria = TestataProspettiva.Codice  WHERE CodTipoDocumento=@CodTipoDocumento ");
            SqlParameter prmCodTipoDocumento = new SqlParameter("@CodTipoDocumento", par_CodTipoDocumento); prmCodTipoDocumento.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(prmCodTipoDocumento);

            System.Data.DataTable dt = TnetSql.ExecuteReader(cmd);

            if (dt != null)
            {
                return new List<string>(dt.AsEnumerable().Select(x => x[0].ToString()));
            }
            else
                return new List<string>();
            
        }

        /// <summary>
        /// With no DISTINCT, a category appears once for each of its AS_CampiCategorie rows that
        /// has the given CodCampoTipoDocumento.
        /// </summary>
        public static AS_Categorie_Collection GetByCodDocumentoCodiceCampo(object par_CodTipoDocumento,  object par_CodCampoTipoDocumento)
        {
            SqlCommand cmd = new SqlCommand(@"SELECT AS_Categorie.* FROM AS_Categorie JOIN AS_CampiCategorie ON         AS_Categorie.CodCategoria=AS_CampiCategorie.CodCategoria  WHERE CodTipoDocumento=@CodTipoDocumento  and CodCampoTipoDocumento=@CodCampoTipoDocumento ");
            SqlParameter prmCodTipoDocumento = new SqlParameter("@CodTipoDocumento", par_CodTipoDocumento); prmCodTipoDocumento.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(prmCodTipoDocumento);
            SqlParameter prmCodCampoTipoDocumento = new SqlParameter("@CodCampoTipoDocumento", par_CodCampoTipoDocumento); prmCodCampoTipoDocumento.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(prmCodCampoTipoDocumento);

            return GetByDataReader(cmd);

        }

        /// <summary>
        /// Recupera le categorie associate ai lotti aperti o chiusi di uno specifico tipo documento
        /// </summary>
        public static AS_Categorie_Collection GetCollegateALottiApertiOChiusiByCodDocumento(object par_CodTipoDocumento)
        {
            // EXISTS returns each category once however many batches match. A category whose
            // grouping class is NULL never matches, since equality with NULL is not true.
            SqlCommand cmd = new SqlCommand("SELECT AS_Categorie.* FROM AS_Categorie WHERE AS_Categorie.CodTipoDocumento=@CodTipoDocumento AND EXISTS (SELECT 1 FROM AS_Lotti_Testata WHERE AS_Categorie.CodTipoDocumento = AS_Lotti_Testata.TipoDocumento   AND AS_Categorie.CodClasseRaggruppamento = AS_Lotti_Testata.ClasseRaggruppamento AND (AS_Lotti_Testata.Stato='A' OR AS_Lotti_Testata.Stato='C'))");
            SqlParameter prmCodTipoDocumento = new SqlParameter("@CodTipoDocumento", par_CodTipoDocumento); prmCodTipoDocumento.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(prmCodTipoDocumento);
            return GetByDataReader(cmd);
        }
    }
}
