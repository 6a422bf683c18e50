using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Business Object che rappresenta la tabella dbo.XMLGest_LinkOggettiCategorie_Corpo
	/// </summary>
	public class XMLGest_LinkOggettiCategorie_Corpo: EntityGeneric
    {

    public static XMLGest_LinkOggettiCategorie_Corpo_Collection GetByCodCat_CampiToDelinCodiceCampoBed(Object par_CodCategoria, System.Collections.Generic.List<Object> par_CodCampoCategoria)
    {
        XMLGest_LinkOggettiCategorie_Corpo_Query qry = new XMLGest_LinkOggettiCategorie_Corpo_Query();

        qry.AddWhereUguale("CodCategoria", par_CodCategoria);
        qry.AddWhereUguale("CodCampoCategoria", par_CodCampoCategoria);

        XMLGest_LinkOggettiCategorie_Corpo_Collection coll = qry.GetCollection();
        if (coll.Count > 0)
            return coll;
        else return null;
    }

    public static XMLGest_LinkOggettiCategorie_Corpo GetByTag(Object par_CodOggetto, Object par_CodTipoDocumento, Object par_CodCategoria, Object par_TagXml)
    {
        XMLGest_LinkOggettiCategorie_Corpo_Query qry = new XMLGest_LinkOggettiCategorie_Corpo_Query();


        qry.AddWhereUguale("CodOggetto", par_CodOggetto);
        qry.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
        qry.AddWhereUguale("CodCategoria", par_CodCategoria);
        qry.AddWhereUguale("TagXml", par_TagXml);

        XMLGest_LinkOggettiCategorie_Corpo_Collection coll = qry.GetCollection();
        if (coll.Count > 0)
            return coll[0];
        else return null;
    }
    
    public static XMLGest_LinkOggettiCategorie_Corpo GetByTag(Object par_CodCategoria, Object par_TagXml)
    {
        XMLGest_LinkOggettiCategorie_Corpo_Query qry = new XMLGest_LinkOggettiCategorie_Corpo_Query();


        qry.AddWhereUguale("CodCategoria", par_CodCategoria);
        qry.AddWhereUguale("TagXml", par_TagXml);

        XMLGest_LinkOggettiCategorie_Corpo_Collection coll = qry.GetCollection();
        if (coll.Count > 0)
            return coll[0];
        else return null;
    }


		#region campi
		
		private System.String _CodOggetto;
		private System.String _CodTipoDocumento;
		private System.Nullable<int> _CodCategoria;
		private System.Nullable<int> _CodCampoCategoria;
		private System.String _TagXml;
		#endregion
		
		#region proprieta
	
		public System.String CodOggetto { get { return _CodOggetto; } set { _CodOggetto = value; } }
		public System.String CodTipoDocumento { get { return _CodTipoDocumento; } set { _CodTipoDocumento = value; } }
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
			public XMLGest_LinkOggettiCategorie_Corpo()
			{
				_IsNew = true;
				_TagXml = "";
			}

		#endregion
		#region EntityTypedList
		/// <summary>
		/// Riempie una nuova istanza della classe con i dati del reader sql 
		/// </summary>
		private static XMLGest_LinkOggettiCategorie_Corpo GetByReaderRow(SqlDataReader rd)
		{			
			XMLGest_LinkOggettiCategorie_Corpo obj = new XMLGest_LinkOggettiCategorie_Corpo();
			if(rd["CodOggetto"] != DBNull.Value) obj.CodOggetto = Convert.ToString(rd["CodOggetto"]);
			if(rd["CodTipoDocumento"] != DBNull.Value) obj.CodTipoDocumento = Convert.ToString(rd["CodTipoDocumento"]);
			if(rd["CodCategoria"] != DBNull.Value) obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
			if(rd["CodCampoCategoria"] != DBNull.Value) obj.CodCampoCategoria = Convert.ToInt32(rd["CodCampoCategoria"]);
			if(rd["TagXml"] != DBNull.Value) obj.TagXml = Convert.ToString(rd["TagXml"]);
			obj.IsNew = false;	
			return obj;
		}	
		
		/// <summary>
		/// Carica tutta la tabella.
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Corpo_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_LinkOggettiCategorie_Corpo "));
		}
		
		/// <summary>
		/// Carica tutta la tabella e ordina per i campi specificati.
		/// </summary>
		/// <param name="ColsOrder">colonne da ordinare (separate da virgola)</param>	
		public static XMLGest_LinkOggettiCategorie_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
		{	
			VerificaOrdinamento(ColsOrder);
            return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_LinkOggettiCategorie_Corpo ORDER BY " + ColsOrder + " "));
		}
		
		/// <summary>
		/// Carica tutta la tabella.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_LinkOggettiCategorie_Corpo");
		}	
		
		/// <summary>
		/// Carica tutta la tabella e ordina per i campi specificati.
		/// </summary>
		/// <param name="ColsOrder">colonne da ordinare (separate da virgola)</param>	
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM XMLGest_LinkOggettiCategorie_Corpo ORDER BY " + ColsOrder + " ");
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
		public static XMLGest_LinkOggettiCategorie_Corpo_Collection GetByDataReader(SqlCommand cmd)
		{
			XMLGest_LinkOggettiCategorie_Corpo_Collection coll = new XMLGest_LinkOggettiCategorie_Corpo_Collection();
						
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
		public static XMLGest_LinkOggettiCategorie_Corpo GetByPk(Object par_CodOggetto, Object par_CodTipoDocumento, Object par_CodCategoria, Object par_CodCampoCategoria)
		{
            XMLGest_LinkOggettiCategorie_Corpo_Query qry = new XMLGest_LinkOggettiCategorie_Corpo_Query();
            
            qry.AddWhereUguale("CodOggetto",par_CodOggetto);
            qry.AddWhereUguale("CodTipoDocumento",par_CodTipoDocumento);
            qry.AddWhereUguale("CodCategoria",par_CodCategoria);
            qry.AddWhereUguale("CodCampoCategoria" , par_CodCampoCategoria);

            XMLGest_LinkOggettiCategorie_Corpo_Collection coll = qry.GetCollection(); 
            if (coll.Count > 0)
                return coll[0];
            else return null;
        }
		
		#endregion
		#region metodi
		
		/// <summary>metodo di utilità </summary>
		private void AddParameters(SqlCommand cmd)
		{			SqlParameter p_CodOggetto;
			if(_CodOggetto == null) p_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
			else p_CodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
			p_CodOggetto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(p_CodOggetto);
			SqlParameter p_CodTipoDocumento;
			if(_CodTipoDocumento == null) p_CodTipoDocumento = new SqlParameter("@CodTipoDocumento", DBNull.Value);
			else p_CodTipoDocumento = new SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
			p_CodTipoDocumento.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(p_CodTipoDocumento);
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
			cmd.CommandText = "INSERT INTO XMLGest_LinkOggettiCategorie_Corpo(CodOggetto, CodTipoDocumento, CodCategoria, CodCampoCategoria, TagXml) VALUES (@CodOggetto, @CodTipoDocumento, @CodCategoria, @CodCampoCategoria, @TagXml)";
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
			cmd.CommandText = "UPDATE XMLGest_LinkOggettiCategorie_Corpo SET TagXml = @TagXml WHERE CodOggetto = @CodOggetto AND CodTipoDocumento = @CodTipoDocumento AND CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria";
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
			SqlParameter p_CodOggetto;
			if(_CodOggetto == null) p_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
			else p_CodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
			p_CodOggetto.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(p_CodOggetto);
			SqlParameter p_CodTipoDocumento;
			if(_CodTipoDocumento == null) p_CodTipoDocumento = new SqlParameter("@CodTipoDocumento", DBNull.Value);
			else p_CodTipoDocumento = new SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
			p_CodTipoDocumento.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(p_CodTipoDocumento);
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
			cmd.CommandText = "DELETE XMLGest_LinkOggettiCategorie_Corpo WHERE CodOggetto = @CodOggetto AND CodTipoDocumento = @CodTipoDocumento AND CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria";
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
		{			if(_CodOggetto != null)
			{
				if(_CodOggetto.Length > 16) throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
			}
			if(_CodTipoDocumento != null)
			{
				if(_CodTipoDocumento.Length > 5) throw new Exception("Campo CodTipoDocumento: la lunghezza eccede i 5 caratteri consentiti");
			}
			if(_TagXml != null)
			{
				if(_TagXml.Length > 20) throw new Exception("Campo TagXml: la lunghezza eccede i 20 caratteri consentiti");
			}			
			
		}
    public static int GetLength(string campo)
    {
        switch (campo)
        {
            case "CodOggetto":
                return 16;
            case "CodTipoDocumento":
                return 5;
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
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodCategoria = "CodCategoria";
			public const string CodCampoCategoria = "CodCampoCategoria";
			public const string TagXml = "TagXml";
		}

		}
}
