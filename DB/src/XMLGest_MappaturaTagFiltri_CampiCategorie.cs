using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Business Object che rappresenta la tabella dbo.XMLGest_MappaturaTagFiltri_CampiCategorie
	/// </summary>
	public class XMLGest_MappaturaTagFiltri_CampiCategorie: EntityGeneric
    {

    public static XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetByCodCat_CampiToDelinCodiceCampoBed(Object par_CodCategoria, System.Collections.Generic.List<Object> par_CodCampoCategoria)
    {
        XMLGest_MappaturaTagFiltri_CampiCategorie_Query qry = new XMLGest_MappaturaTagFiltri_CampiCategorie_Query();

        qry.AddWhereUguale("CodCategoria", par_CodCategoria);
        qry.AddWhereUguale("CodCampoCategoria", par_CodCampoCategoria);

        XMLGest_MappaturaTagFiltri_CampiCategorie_Collection coll = qry.GetCollection();
        if (coll.Count > 0)
            return coll;
        else return null;
    }

    public static XMLGest_MappaturaTagFiltri_CampiCategorie GetByCodCat_tag(Object par_CodCategoria, Object par_TagXml)
    {
        XMLGest_MappaturaTagFiltri_CampiCategorie_Query qry = new XMLGest_MappaturaTagFiltri_CampiCategorie_Query();

        
        qry.AddWhereUguale("CodCategoria", par_CodCategoria);
        qry.AddWhereUguale("TagXml", par_TagXml);

        XMLGest_MappaturaTagFiltri_CampiCategorie_Collection coll = qry.GetCollection();
        if (coll.Count > 0)
            return coll[0];
        else return null;
    }


		#region campi
		
		private System.Nullable<int> _CodCategoria;
		private System.Nullable<int> _CodCampoCategoria;
		private System.String _TagXml;
		#endregion
		
		#region proprieta
	
		public System.Nullable<int> CodCategoria { get { return _CodCategoria; } set { _CodCategoria = value; } }
		public System.Nullable<int> CodCampoCategoria { get { return _CodCampoCategoria; } set { _CodCampoCategoria = value; } }
		public System.String TagXml { get { return _TagXml; } set { _TagXml = value; } }
		
		#endregion
		
        #region proprietà oggetto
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
        public int NN_CodCampoCategoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCampoCategoria);
                }
                catch
                {
                    return 0;
                }
            } 
        }



			private bool _IsNew;
			/// <summary>
			/// Flag che indica se l'oggetto e' nuovo o gia' presente nel database
			/// </summary>
			public bool IsNew
			{
				get	{ return _IsNew; }
				set	{ _IsNew = value; }
			}
			/// <summary>
			/// Costruttore che crea un nuovo oggetto non ancora presente sulla base dati
			/// </summary>
			public XMLGest_MappaturaTagFiltri_CampiCategorie()
			{
				_IsNew = true;
				_TagXml = "";
			}

		#endregion
		#region EntityTypedList
		/// <summary>
		/// Riempie una nuova istanza della classe con i dati del reader sql 
		/// </summary>
		private static XMLGest_MappaturaTagFiltri_CampiCategorie GetByReaderRow(SqlDataReader rd)
		{			
			XMLGest_MappaturaTagFiltri_CampiCategorie obj = new XMLGest_MappaturaTagFiltri_CampiCategorie();
			if(rd["CodCategoria"] != DBNull.Value) obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
			if(rd["CodCampoCategoria"] != DBNull.Value) obj.CodCampoCategoria = Convert.ToInt32(rd["CodCampoCategoria"]);
			if(rd["TagXml"] != DBNull.Value) obj.TagXml = Convert.ToString(rd["TagXml"]);
			obj.IsNew = false;	
			return obj;
		}	
		
		/// <summary>
		/// Carica tutta la tabella.
		/// </summary>
		public static XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_MappaturaTagFiltri_CampiCategorie "));
		}
		
		/// <summary>
		/// Carica tutta la tabella e ordina per i campi specificati.
		/// </summary>
		/// <param name="ColsOrder">colonne da ordinare (separate da virgola)</param>	
		public static XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetAllCollection_Ord(string ColsOrder)
		{	
			VerificaOrdinamento(ColsOrder);
            return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_MappaturaTagFiltri_CampiCategorie ORDER BY " + ColsOrder + " "));
		}
		
		/// <summary>
		/// Carica tutta la tabella.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_MappaturaTagFiltri_CampiCategorie");
		}	
		
		/// <summary>
		/// Carica tutta la tabella e ordina per i campi specificati.
		/// </summary>
		/// <param name="ColsOrder">colonne da ordinare (separate da virgola)</param>	
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM XMLGest_MappaturaTagFiltri_CampiCategorie ORDER BY " + ColsOrder + " ");
        }

		/// <summary>
		/// Ammette nell'ordinamento solo nomi di colonna, virgole e direzioni
		/// </summary>
		private static void VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		
		/// <summary>
		/// Restituisce una collection tipizzata di elementi eseguendo un dataReader.
		/// il datareader e' creato dal comando passato come parametro
		/// </summary>
		public static XMLGest_MappaturaTagFiltri_CampiCategorie_Collection GetByDataReader(SqlCommand cmd)
		{
			XMLGest_MappaturaTagFiltri_CampiCategorie_Collection coll = new XMLGest_MappaturaTagFiltri_CampiCategorie_Collection();
						
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
            bool IsPrimoGiro = true;
			try
			{
				rd = cmd.ExecuteReader();
				// range su tutte le righe restituite dalla query, crenado un nuovo oggetto per ognuna di esse
				while (rd.Read())
				{
                    if (IsPrimoGiro)
                    {
                        IsPrimoGiro = false;
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException e)
			{
				throw new Exception(e.Message, e);
			}
			catch (Exception e)
			{
				throw new Exception(e.Message, e);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false)
					rd.Close();
				conn.Close();
				conn.Dispose();
			}

			// restituisce la collection di oggetti
			return coll;
		}    	
		
		/// <summary>
		/// Carica un oggetto della classe in base alla sua primary key.
		/// </summary>
		public static XMLGest_MappaturaTagFiltri_CampiCategorie GetByPk(Object par_CodCategoria, Object par_CodCampoCategoria)
		{
            XMLGest_MappaturaTagFiltri_CampiCategorie_Query qry = new XMLGest_MappaturaTagFiltri_CampiCategorie_Query();
            
            qry.AddWhereUguale("CodCategoria",par_CodCategoria);
            qry.AddWhereUguale("CodCampoCategoria" , par_CodCampoCategoria);

            XMLGest_MappaturaTagFiltri_CampiCategorie_Collection coll = qry.GetCollection(); 
            if (coll.Count > 0)
                return coll[0];
            else return null;
        }
		
		#endregion
		#region metodi
		
		/// <summary>metodo di utilità </summary>
		private void AddParameters(SqlCommand cmd)
		{			SqlParameter p_CodCategoria;
			if(_CodCategoria == null) p_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			else p_CodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
			p_CodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_CodCategoria);
			SqlParameter p_CodCampoCategoria;
			if(_CodCampoCategoria == null) p_CodCampoCategoria = new SqlParameter("@CodCampoCategoria", DBNull.Value);
			else p_CodCampoCategoria = new SqlParameter("@CodCampoCategoria", _CodCampoCategoria);
			p_CodCampoCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_CodCampoCategoria);
			SqlParameter p_TagXml;
			if(_TagXml == null) p_TagXml = new SqlParameter("@TagXml", DBNull.Value);
			else p_TagXml = new SqlParameter("@TagXml", _TagXml);
			p_TagXml.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(p_TagXml);
		}
		
		/// <summary>
		/// Restituisce il comando di insert della classe
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();					

			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO XMLGest_MappaturaTagFiltri_CampiCategorie(CodCategoria, CodCampoCategoria, TagXml) VALUES (@CodCategoria, @CodCampoCategoria, @TagXml)";
			return cmd;
		}
		
		/// <summary>
		/// Salva su database un nuovo elemento della classe
		/// </summary>
		public int Insert()
		{	
			return TnetSql.ExecuteNonQuery(GetInsertCommand());

		}
		
		/// <summary>
		/// Restituisce il comando di update della classe
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
            Verifica();
			SqlCommand cmd = new SqlCommand();				

			AddParameters(cmd);
			cmd.CommandText = "UPDATE XMLGest_MappaturaTagFiltri_CampiCategorie SET TagXml = @TagXml WHERE CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria";
			return cmd;
		}
		
		/// <summary>
		/// Salva su database un elemento della classe che è stato modificato
		/// </summary>
		public int Update()
		{			
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		/// <summary>
		/// Restituisce il comando di delete della classe
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter p_CodCategoria;
			if(_CodCategoria == null) p_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
			else p_CodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
			p_CodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_CodCategoria);
			SqlParameter p_CodCampoCategoria;
			if(_CodCampoCategoria == null) p_CodCampoCategoria = new SqlParameter("@CodCampoCategoria", DBNull.Value);
			else p_CodCampoCategoria = new SqlParameter("@CodCampoCategoria", _CodCampoCategoria);
			p_CodCampoCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_CodCampoCategoria);
			cmd.CommandText = "DELETE XMLGest_MappaturaTagFiltri_CampiCategorie WHERE CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria";
			return cmd;
		}
		
		/// <summary>
		/// Elimina su database l'elemento specificato
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());

		}
		
		/// <summary>
		/// Esegue una insert o una update dell'oggetto a seconda che sia nuovo oppure no.
		/// </summary>
		public void Save()
		{
			if(IsNew) Insert();
			else Update();		
		}
		
		/// <summary>
		/// Restituisce il comando di save dell'oggetto a seconda che sia nuovo oppure no.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if(IsNew) 
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		
		/// <summary>
		/// Verifica la validità on-the-fly dell'oggetto prima di procedere al salvataggio
		/// </summary>
		private void Verifica()
		{			if(_TagXml != null)
			{
				if(_TagXml.Length > 20) throw new Exception("Campo TagXml: la lunghezza eccede i 20 caratteri consentiti");
			}			
			
		}
    public static int GetLength(string campo)
    {
        switch (campo)
        {
            case "TagXml":
                return 20;
            default:
                return -1;

        }
    }
		#endregion

        /// <summary>
		/// Elenco di tutti i campi che la classe è in grado di esporre. 
		/// La stringa di definizione del campo coincide col nome del campo sul database.
		/// </summary>
		/// <remarks>Un campo non comparira nell'elenco se la colonna relativa sul database non è presente</remarks>
		public struct Columns
		{
			public const string CodCategoria = "CodCategoria";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string TagXml = "TagXml";
		}

		}
}
