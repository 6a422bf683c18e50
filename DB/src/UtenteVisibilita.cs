/*
 * Maps rows of the UtenteVisibilita table to objects and back, and works out which categories a
 * login may reach. Reads pass through GetByDataReader, which opens its own connection and turns
 * each reader row into an object with GetByReaderRow; filtered reads go through
 * UtenteVisibilita_Query. Writes run Verifica's length checks, then build parameterized commands
 * from the fields with AddParameters. Save chooses insert or update from IsNew, which the
 * constructor sets true and the reader mapping sets false. GetCategoriaByUtenteDitta builds a
 * three-branch UNION over direct or group grants, group grants reached through
 * strutturaprospettive, and rows whose CodUtente is '*'.
 */
using System;
using System.Data;
using System.Data.SqlClient;
namespace DB
{
/// <summary>
/// One object per UtenteVisibilita row; Progressivo is the key that GetByPk, Update and Delete
/// match on.
/// </summary>
public class UtenteVisibilita : EntityGeneric
{
#region Properties and Variables
private System.Nullable<int> _CodCategoria;
private System.Nullable<int> _CodCampo;
private string _CodUtente;
private string _ValoreAttributo;
private string _CodDitta;
private System.Nullable<int> _Progressivo;
/// <summary>
/// The three grant flags hold one character each, and the queries below treat only 'S' as granted.
/// </summary>
private string _Lettura;
private string _Scrittura;
private string _CopiaFile;
private string _CodGruppo;
private string _Operatore;
private string _ValoreAttributo2;
private System.Nullable<short> _Ordinamento;
/// <summary>
/// True for objects built by the constructor and false for objects read from the database; Save and
/// GetSaveCommand branch on it.
/// </summary>
private bool _IsNew;
#endregion
#region Query
/// <summary>
/// Only par_CodCategoria goes into the filter, so the rows match those of GetByCategoria; it
/// returns null instead of an empty collection when nothing matches.
/// </summary>
public static DB.UtenteVisibilita_Collection GetByCategoriaCodiceDitta(object par_CodCategoria, object par_CodDitta)
    {
        UtenteVisibilita_Query q = new UtenteVisibilita_Query();
        q.AddWhereUguale("CodCategoria", par_CodCategoria);
        UtenteVisibilita_Collection coll = q.GetCollection();
        if (coll.Count > 0)
        {
            return coll;
        }
        return null;
    }
/// <summary>
/// Returns null rather than an empty collection on no match, so callers must test for null before
/// iterating.
/// </summary>
public static DB.UtenteVisibilita_Collection GetByCategoria(object par_CodCategoria)
    {
        UtenteVisibilita_Query q = new UtenteVisibilita_Query();
        q.AddWhereUguale("CodCategoria", par_CodCategoria);
        UtenteVisibilita_Collection coll = q.GetCollection();
        if (coll.Count > 0)
        {
            return coll;
        }
        return null;
    }
/// <summary>
/// Exact match on CodUtente only, so grants given through a group or through '*' rows are not
/// returned here.
/// </summary>
public static DB.UtenteVisibilita_Collection GetByUtente(object par_CodUtente)
    {
        UtenteVisibilita_Query q = new UtenteVisibilita_Query();
        q.AddWhereUguale("CodUtente", par_CodUtente);
        UtenteVisibilita_Collection coll = q.GetCollection();
        if (coll.Count > 0)
        {
            return coll;
        }
        return null;
    }
/// <summary>
/// Scans the categories granted to the login (copy flag off) for par_CodCategoria. For example,
/// with bscrittura true and category 12 it returns true only if 12 is among the write-granted
/// categories.
/// </summary>
public static bool GetByCategoriaUtenteDitta(int par_CodCategoria, object par_Utente, bool bscrittura)
    {
        System.Data.DataTable dt = DB.UtenteVisibilita.GetCategoriaByUtenteDitta(par_Utente, bscrittura);
        if (dt != null && dt.Rows.Count > 0)
        {
            foreach (System.Data.DataRow r in dt.Rows)
            {
                int cod = -1;
                // TryParse writes 0 to cod when the cell is not numeric, replacing the -1, so such
                // a row matches a requested category 0.
                int.TryParse(r["CodCategoria"].ToString(), out cod);
                if (cod == par_CodCategoria)
                {
                    return true;
                }
            }
        }
        return false;
        
    }
/// <summary>
/// Same as the full overload with no category filter and the copy flag off.
/// </summary>
public static System.Data.DataTable GetCategoriaByUtenteDitta(object par_Utente, bool bscrittura)
    {
        return GetCategoriaByUtenteDitta(par_Utente, bscrittura, null);
    }
/// <summary>
/// Same as the full overload with the copy flag off.
/// </summary>
public static System.Data.DataTable GetCategoriaByUtenteDitta(object par_Utente, bool bscrittura, object codCategoria)
    {

        return GetCategoriaByUtenteDitta(par_Utente, bscrittura, codCategoria, false);

    }

/// <summary>
/// Returns one CodCategoria column of distinct category codes that the login can reach. bscrittura
/// adds a write requirement and bCopia a copy requirement, and codCategoria, when not null, narrows
/// the first two branches to that one category.
/// </summary>
public static System.Data.DataTable GetCategoriaByUtenteDitta(object par_Utente, bool bscrittura, object codCategoria, bool bCopia)
    {

        // Derived table U pairs the login with each of its groups. The RIGHT OUTER JOIN keeps the
        // user row even with no group, leaving gRUPPO null, so a direct CodUtente match still
        // works for users with no group.
        string sql = @"  SELECT    distinct  UTENTEVISIBILITA.CodCategoria  as CodCategoria       FROM         UTENTEVISIBILITA INNER JOIN        (   SELECT     Gruppi_Anagrafe.CodGruppo AS gRUPPO, Utenti.Login AS UTENTE FROM         Gruppi_AssociazioneUtenti INNER JOIN                       Gruppi_Anagrafe ON Gruppi_AssociazioneUtenti.CodGruppo = Gruppi_Anagrafe.CodGruppo RIGHT OUTER JOIN                       Utenti ON Gruppi_AssociazioneUtenti.Utente = Utenti.Login                                          Where Utenti.Login=@LoginUtente) U  ON (U.UTENTE=UTENTEVISIBILITA.cODuTENTE  OR U.gRUPPO=UTENTEVISIBILITA.CodGruppo)   and  ([LETTURA]='S' or  [SCRITTURA]='S' or [COPIAFILE]='S' )   ";

        // The write and copy filters stack with the any-flag test above, so setting both flags
        // requires both SCRITTURA and COPIAFILE to be 'S'.
        if (bscrittura)
        {

            sql += @"  and  [SCRITTURA]='S'  ";
        }
        if(bCopia)
        {
            sql += @"  and  [COPIAFILE]='S'  ";
        }


        // The category filter and the @CodCategoria parameter added further down share the same
        // null test; they must stay in step, or the SQL refers to a parameter that was never
        // declared.
        if (codCategoria != null)
        {
            sql += @"  and  UTENTEVISIBILITA.CodCategoria =  @CodCategoria";
        }


        // Second branch: grants held by the login's groups, joined to strutturaprospettive on
        // category and field number and returned as codscheda. Only group grants reach this
        // branch.
        string sql2 = @" SELECT     distinct strutturaprospettive.codscheda as CodCategoria     FROM [UTENTEVISIBILITA]   inner join Gruppi_AssociazioneUtenti on      Gruppi_AssociazioneUtenti.CodGruppo=[UTENTEVISIBILITA].CodGruppo      inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda     and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo      where           Gruppi_AssociazioneUtenti.utente=@LoginUtente	 and  ([LETTURA]='S' or  [SCRITTURA]='S' or [COPIAFILE]='S' )";
        if (bscrittura)
        {
            sql2 += @"  and  [SCRITTURA]='S'  ";
        }
        if (bCopia)
        {
            sql2 += @"  and  [COPIAFILE]='S'  ";
        }

        if (codCategoria != null)
        {
            sql2 += @"  and  strutturaprospettive.codscheda =  @CodCategoria ";
        }


        // UNION removes duplicate category codes across the branches.
        sql = sql + " UNION " + sql2;

        // Third branch: rows with CodUtente '*' apply to every login. It gets no category filter,
        // so these rows add their categories even when codCategoria is set.
        sql += "union select distinct UTENTEVISIBILITA.CodCategoria as CodCategoria from UTENTEVISIBILITA   where UTENTEVISIBILITA.CODUTENTE = '*'";
        

        // Here write takes precedence over copy. With bscrittura and bCopia both true, this branch
        // asks only for SCRITTURA = 'S', while the first two branches ask for both flags.
        if (bscrittura)
        {
            sql += " and([SCRITTURA] = 'S'  )";
        }
        else if (bCopia)
        {
            sql += " and([COPIAFILE] = 'S'  )";
        }
        else
        { 
            sql += " and([LETTURA] = 'S' or[SCRITTURA] = 'S' or[COPIAFILE] = 'S'  )";
        }
        

        System.Data.SqlClient.SqlCommand cmd = new SqlCommand();
        cmd.CommandText = sql;
        // The login is always bound, since the first two branches use @LoginUtente.
        cmd.Parameters.Add("@LoginUtente", System.Data.SqlDbType.VarChar).Value = par_Utente;
        if (codCategoria != null)
        {
            cmd.Parameters.AddWithValue("@CodCategoria", codCategoria);
        }
        // TnetSql.ExecuteReader runs the command and hands back the results as a DataTable.
        return TnetSql.ExecuteReader(cmd);

    }

#endregion
#region NO_NullableProperties
public System.Nullable<int> CodCategoria
    {
        get
        {
            return _CodCategoria;
        }
        set
        {
            _CodCategoria = value;
        }
    }
public System.Nullable<int> CodCampo
    {
        get
        {
            return _CodCampo;
        }
        set
        {
            _CodCampo = value;
        }
    }
public string CodUtente
    {
        get
        {
            return _CodUtente;
        }
        set
        {
            _CodUtente = value;
        }
    }
public string ValoreAttributo
    {
        get
        {
            return _ValoreAttributo;
        }
        set
        {
            _ValoreAttributo = value;
        }
    }
public string CodDitta
    {
        get
        {
            return _CodDitta;
        }
        set
        {
            _CodDitta = value;
        }
    }
public System.Nullable<int> Progressivo
    {
        get
        {
            return _Progressivo;
        }
        set
        {
            _Progressivo = value;
        }
    }
public string Lettura
    {
        get
        {
            return _Lettura;
        }
        set
        {
            _Lettura = value;
        }
    }
public string Scrittura
    {
        get
        {
            return _Scrittura;
        }
        set
        {
            _Scrittura = value;
        }
    }
public string CopiaFile
    {
        get
        {
            return _CopiaFile;
        }
        set
        {
            _CopiaFile = value;
        }
    }
public string CodGruppo
    {
        get
        {
            return _CodGruppo;
        }
        set
        {
            _CodGruppo = value;
        }
    }
public string Operatore
    {
        get
        {
            return _Operatore;
        }
        set
        {
            _Operatore = value;
        }
    }
public string ValoreAttributo2
    {
        get
        {
            return _ValoreAttributo2;
        }
        set
        {
            _ValoreAttributo2 = value;
        }
    }
public System.Nullable<short> Ordinamento
    {
        get
        {
            return _Ordinamento;
        }
        set
        {
            _Ordinamento = value;
        }
    }

#endregion
#region NullableProperties

/// <summary>
/// Convert.ToInt32 on a null nullable returns 0, so a missing value and a real 0 look the same
/// here; the same holds for the other NN_ properties.
/// </summary>
public int NN_CodCategoria
    {
        get
        {
            try
            {
                return System.Convert.ToInt32(_CodCategoria);
            }
            catch
            {
                return 0;
            }
        }
    }
public int NN_CodCampo
    {
        get
        {
            try
            {
                return System.Convert.ToInt32(_CodCampo);
            }
            catch
            {
                return 0;
            }
        }
    }
public int NN_Progressivo
    {
        get
        {
            try
            {
                return System.Convert.ToInt32(_Progressivo);
            }
            catch
            {
                return 0;
            }
        }
    }
public short NN_Ordinamento
    {
        get
        {
            try
            {
                return System.Convert.ToInt16(_Ordinamento);
            }
            catch
            {
                return 0;
            }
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
#region Constructors
/// <summary>
/// New objects default to a read-only grant (Lettura "S", the others "N") with operator "=".
/// CodCategoria, CodCampo and Progressivo stay null, while Ordinamento starts at 0.
/// </summary>
public UtenteVisibilita()
    {
_IsNew = true;
_CodUtente = "";
_ValoreAttributo = "";
_CodDitta = "";
_Lettura = "S";
_Scrittura = "N";
_CopiaFile = "N";
_CodGruppo = "";
_Operatore = "=";
_ValoreAttributo2 = "";
_Ordinamento = 0;
    }

/// <summary>
/// Sets only the columns that are not DBNull, so a NULL column keeps the constructor default; for
/// example, a NULL Lettura reads back as "S". The reader must expose all thirteen columns, or the
/// indexer throws.
/// </summary>
private static UtenteVisibilita GetByReaderRow(SqlDataReader rd)
    {
        UtenteVisibilita o = new UtenteVisibilita();
	 if (rd["CodCategoria"] != System.DBNull.Value)
            {
     o.CodCategoria  = System.Convert.ToInt32((rd["CodCategoria"]));
}
	 if (rd["CodCampo"] != System.DBNull.Value)
            {
     o.CodCampo  = System.Convert.ToInt32((rd["CodCampo"]));
}
	 if (rd["CodUtente"] != System.DBNull.Value)
            {
     o.CodUtente  = System.Convert.ToString((rd["CodUtente"]));
}
	 if (rd["ValoreAttributo"] != System.DBNull.Value)
            {
     o.ValoreAttributo  = System.Convert.ToString((rd["ValoreAttributo"]));
}
	 if (rd["CodDitta"] != System.DBNull.Value)
            {
     o.CodDitta  = System.Convert.ToString((rd["CodDitta"]));
}
	 if (rd["Progressivo"] != System.DBNull.Value)
            {
     o.Progressivo  = System.Convert.ToInt32((rd["Progressivo"]));
}
	 if (rd["Lettura"] != System.DBNull.Value)
            {
     o.Lettura  = System.Convert.ToString((rd["Lettura"]));
}
	 if (rd["Scrittura"] != System.DBNull.Value)
            {
     o.Scrittura  = System.Convert.ToString((rd["Scrittura"]));
}
	 if (rd["CopiaFile"] != System.DBNull.Value)
            {
     o.CopiaFile  = System.Convert.ToString((rd["CopiaFile"]));
}
	 if (rd["CodGruppo"] != System.DBNull.Value)
            {
     o.CodGruppo  = System.Convert.ToString((rd["CodGruppo"]));
}
	 if (rd["Operatore"] != System.DBNull.Value)
            {
     o.Operatore  = System.Convert.ToString((rd["Operatore"]));
}
	 if (rd["ValoreAttributo2"] != System.DBNull.Value)
            {
     o.ValoreAttributo2  = System.Convert.ToString((rd["ValoreAttributo2"]));
}
	 if (rd["Ordinamento"] != System.DBNull.Value)
            {
     o.Ordinamento  = System.Convert.ToInt16((rd["Ordinamento"]));
}
	o.IsNew = false;
	return o;
	}
#endregion
#region Generated Select Functions
public static UtenteVisibilita_Collection GetAllCollection()
	{
		// SELECT * supplies every column that GetByReaderRow reads.
		SqlCommand cmd = new SqlCommand("SELECT * FROM UtenteVisibilita ");
		return GetByDataReader(cmd);
	}
public static UtenteVisibilita_Collection GetAllCollection_Ord(string ColsOrder)
	{
		// ColsOrder is pasted into the SQL as is, so it must be a valid ORDER BY list of column
		// names.
		SqlCommand cmd = new SqlCommand("SELECT * FROM UtenteVisibilita ORDER BY " + ColsOrder + " ");
		return GetByDataReader(cmd);
	}
public static DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader("SELECT * FROM UtenteVisibilita");
	}
public static DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		return TnetSql.ExecuteReader("SELECT * FROM UtenteVisibilita ORDER BY " + ColsOrder + " ");
	}
#endregion
#region OrgangnoRiportatoSuDataTable_e_DataSource

/// <summary>
/// Runs any command whose result has the full set of UtenteVisibilita columns. It assigns its own
/// new connection to cmd, replacing any connection already set, and closes that connection before
/// returning.
/// </summary>
public static DB.UtenteVisibilita_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
	{
		DB.UtenteVisibilita_Collection result = new DB.UtenteVisibilita_Collection();
		System.Data.SqlClient.SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
		System.Data.SqlClient.SqlDataReader reader = null;
		cmd.Connection = conn;

		conn.Open();

		// Only the first row is checked for a totaleRigheQuery column, which paged queries may
		// add. When the column is absent or not an int, the error is swallowed and
		// TotaleRighePerPaginazione keeps its prior value.
		bool bFrist = true;
		try
			{
			reader = cmd.ExecuteReader();
			while (reader.Read())
			{
				if(bFrist)
				{
					bFrist = false;
					try
					{
						result.TotaleRighePerPaginazione = ((int)reader["totaleRigheQuery"]);
					}
					catch
					{
					}
				}

				result.Add(GetByReaderRow(reader));
			}
			}

		catch (System.Data.SqlClient.SqlException sqlE)
			{
			// Both handlers rewrap into System.Exception, keeping the original as InnerException,
			// so callers that catch SqlException directly will not see it.
			throw new System.Exception(sqlE.Message, sqlE);
			}
		catch (Exception exc)
			{
			throw new System.Exception(exc.Message, exc);
			}

		finally
			{
			// Runs on every path, success or failure, so the reader and the connection opened
			// above are released.
			if (reader != null && reader.IsClosed == false)
				{
				reader.Close();
				}
			conn.Close();
			conn.Dispose();
			}
		return result;
	}



	#endregion
#region PK_Functions
/// <summary>
/// Returns the first row with this Progressivo, or null if there is none.
/// </summary>
public static DB.UtenteVisibilita GetByPk(object  par_Progressivo)
    {
        UtenteVisibilita_Query q = new UtenteVisibilita_Query();
        q.AddWhereUguale("Progressivo", par_Progressivo);
        UtenteVisibilita_Collection coll = q.GetCollection();
        if (coll.Count > 0)
        {
            return coll[0];
        }
        return null;
    }

#endregion
#region Insert/Update/Delete
private void AddParameters(SqlCommand cmd)
    {
if(!_CodCategoria.HasValue)
	{
	SqlParameter par = new SqlParameter("@CodCategoria", System.DBNull.Value);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CodCategoria",_CodCategoria);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
if(!_CodCampo.HasValue)
	{
	SqlParameter par = new SqlParameter("@CodCampo", System.DBNull.Value);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CodCampo",_CodCampo);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
if(_CodUtente==null )
	{
	SqlParameter par = new SqlParameter("@CodUtente", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CodUtente",_CodUtente);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_ValoreAttributo==null )
	{
	SqlParameter par = new SqlParameter("@ValoreAttributo", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@ValoreAttributo",_ValoreAttributo);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_CodDitta==null )
	{
	SqlParameter par = new SqlParameter("@CodDitta", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CodDitta",_CodDitta);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(!_Progressivo.HasValue)
	{
	SqlParameter par = new SqlParameter("@Progressivo", System.DBNull.Value);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@Progressivo",_Progressivo);
	par.SqlDbType = SqlDbType.Int;
	cmd.Parameters.Add(par); 
	}
if(_Lettura==null )
	{
	SqlParameter par = new SqlParameter("@Lettura", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@Lettura",_Lettura);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_Scrittura==null )
	{
	SqlParameter par = new SqlParameter("@Scrittura", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@Scrittura",_Scrittura);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_CopiaFile==null )
	{
	SqlParameter par = new SqlParameter("@CopiaFile", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CopiaFile",_CopiaFile);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_CodGruppo==null )
	{
	SqlParameter par = new SqlParameter("@CodGruppo", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@CodGruppo",_CodGruppo);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_Operatore==null )
	{
	SqlParameter par = new SqlParameter("@Operatore", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@Operatore",_Operatore);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(_ValoreAttributo2==null )
	{
	SqlParameter par = new SqlParameter("@ValoreAttributo2", System.DBNull.Value);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@ValoreAttributo2",_ValoreAttributo2);
	par.SqlDbType = SqlDbType.VarChar;
	cmd.Parameters.Add(par); 
	}
if(!_Ordinamento.HasValue)
	{
	SqlParameter par = new SqlParameter("@Ordinamento", System.DBNull.Value);
	par.SqlDbType = SqlDbType.SmallInt;
	cmd.Parameters.Add(par); 
	}
else
	{
	SqlParameter par = new SqlParameter("@Ordinamento",_Ordinamento);
	par.SqlDbType = SqlDbType.SmallInt;
	cmd.Parameters.Add(par); 
	}

	}
/// <summary>
/// Verifica runs before any command is built, so a string that is too long throws here instead of
/// at the database.
/// </summary>
public System.Data.SqlClient.SqlCommand GetInsertCommand()
	{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		// SELECT @@IDENTITY after the INSERT makes the command return the key that was just
		// generated.
		cmd.CommandText  =  
					"INSERT INTO UtenteVisibilita(CodCategoria, CodCampo, CodUtente, ValoreAttributo, CodDitta, Lettura, Scrittura, CopiaFile, CodGruppo, Operatore, ValoreAttributo2, Ordinamento) VALUES (@CodCategoria, @CodCampo, @CodUtente, @ValoreAttributo, @CodDitta, @Lettura, @Scrittura, @CopiaFile, @CodGruppo, @Operatore, @ValoreAttributo2, @Ordinamento) SELECT @@IDENTITY ";
		return cmd;
	}
public int Insert()
	{
		// Returns the new key, but does not store it in _Progressivo or clear IsNew; a later Save
		// on the same object would go through Insert again unless the caller updates them.
		return System.Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
	}
/// <summary>
/// Overwrites every non-key column of the row whose Progressivo matches. If Progressivo is null,
/// the WHERE compares with NULL and matches no row.
/// </summary>
public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
            cmd.CommandText = "UPDATE UtenteVisibilita " +
			" SET CodCategoria = @CodCategoria," +
			"CodCampo = @CodCampo," +
			"CodUtente = @CodUtente," +
			"ValoreAttributo = @ValoreAttributo," +
			"CodDitta = @CodDitta," +
			"Lettura = @Lettura," +
			"Scrittura = @Scrittura," +
			"CopiaFile = @CopiaFile," +
			"CodGruppo = @CodGruppo," +
			"Operatore = @Operatore," +
			"ValoreAttributo2 = @ValoreAttributo2," +
			"Ordinamento = @Ordinamento" + 
			" WHERE Progressivo = @Progressivo";
		return cmd;
		}
/// <summary>
/// Returns whatever TnetSql.ExecuteNonQuery reports for the update.
/// </summary>
public int Update()
	{
		return TnetSql.ExecuteNonQuery(GetUpdateCommand());
	}

	/// <summary>
	/// Needs only Progressivo and skips Verifica; with a null key, no row matches.
	/// </summary>
	public  System.Data.SqlClient.SqlCommand  GetDeleteCommand()
		{
		SqlCommand cmd = new SqlCommand();
		if(!_Progressivo.HasValue)
		{
		SqlParameter par = new SqlParameter("@Progressivo", System.DBNull.Value);
		par.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(par); 
		}
		else
		{
		SqlParameter par = new SqlParameter("@Progressivo",_Progressivo);
		par.SqlDbType = SqlDbType.Int;
		cmd.Parameters.Add(par); 
		}

		cmd.CommandText = "DELETE UtenteVisibilita" + " WHERE Progressivo = @Progressivo";
		
		return cmd;
		}

	public int Delete()
		{

		return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
	/// <summary>
	/// Chooses by IsNew alone, and the key that Insert returns is discarded here.
	/// </summary>
	public void Save()
		{
		if(IsNew)
			{
			Insert();
			return;
			}
		else 
			{
			Update();
			}
		}
	/// <summary>
	/// Builds the same command that Save would run without executing it, so the caller supplies the
	/// connection and runs it.
	/// </summary>
	public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
		if(IsNew)
			{
			return GetInsertCommand();
			}
		else 
			{
			return GetUpdateCommand();
			}
		}
#endregion

    /// <summary>
    /// Checks each string field against its column length and throws System.Exception on the first
    /// one too long. Null or empty strings pass, and numeric fields are not checked.
    /// </summary>
    private void Verifica()
    {
	    if(!string.IsNullOrEmpty(_CodUtente) && _CodUtente.Length>50)
		{
		    throw new System.Exception("Campo CodUtente: la lunghezza eccede i 50 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_ValoreAttributo) && _ValoreAttributo.Length>200)
		{
		    throw new System.Exception("Campo ValoreAttributo: la lunghezza eccede i 200 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_CodDitta) && _CodDitta.Length>15)
		{
		    throw new System.Exception("Campo CodDitta: la lunghezza eccede i 15 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_Lettura) && _Lettura.Length>1)
		{
		    throw new System.Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_Scrittura) && _Scrittura.Length>1)
		{
		    throw new System.Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_CopiaFile) && _CopiaFile.Length>1)
		{
		    throw new System.Exception("Campo CopiaFile: la lunghezza eccede i 1 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length>50)
		{
		    throw new System.Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_Operatore) && _Operatore.Length>10)
		{
		    throw new System.Exception("Campo Operatore: la lunghezza eccede i 10 caratteri consentiti");
		}
	    if(!string.IsNullOrEmpty(_ValoreAttributo2) && _ValoreAttributo2.Length>200)
		{
		    throw new System.Exception("Campo ValoreAttributo2: la lunghezza eccede i 200 caratteri consentiti");
		}
        
    }
    

    /// <summary>
    /// Gives the same limits as Verifica for the nine string columns. The match is case-sensitive,
    /// and numeric or unknown names return -1.
    /// </summary>
    public static int GetLength(string campo)
    {
	    if (campo == "CodUtente")
	    {
		    return 50;
	    }
	    else if (campo == "ValoreAttributo")
	    {
		    return 200;
	    }
	    else if (campo == "CodDitta")
	    {
		    return 15;
	    }
	    else if (campo == "Lettura")
	    {
		    return 1;
	    }
	    else if (campo == "Scrittura")
	    {
		    return 1;
	    }
	    else if (campo == "CopiaFile")
	    {
		    return 1;
	    }
	    else if (campo == "CodGruppo")
	    {
		    return 50;
	    }
	    else if (campo == "Operatore")
	    {
		    return 10;
	    }
	    else if (campo == "ValoreAttributo2")
	    {
		    return 200;
	    }
	    return -1;
    }
#region "helperclasses"
/// <summary>
/// Column names as constants, for building filters and reading cells without string literals.
/// </summary>
public struct Columns
{
public const string CodCategoria ="CodCategoria";
public const string CodCampo ="CodCampo";
public const string CodUtente ="CodUtente";
public const string ValoreAttributo ="ValoreAttributo";
public const string CodDitta ="CodDitta";
public const string Progressivo ="Progressivo";
public const string Lettura ="Lettura";
public const string Scrittura ="Scrittura";
public const string CopiaFile ="CopiaFile";
public const string CodGruppo ="CodGruppo";
public const string Operatore ="Operatore";
public const string ValoreAttributo2 ="ValoreAttributo2";
public const string Ordinamento ="Ordinamento";
}
#endregion
}
}
