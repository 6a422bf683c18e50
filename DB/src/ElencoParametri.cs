/*
 * Holds an empty ElencoParametri_Validation class and the ElencoParametri entity, which maps the
 * two columns of the ElencoParametri table to an object. Reads open their own connection in
 * GetByDataReader and map each row through GetByReaderRow; GetByPk goes through
 * ElencoParametri_Query. Writes build parameterised commands, and insert and update check the
 * description length first. Save chooses insert or update from IsNew and sets IsNew to false after
 * an insert. Any ORDER BY text is checked against the column list before it is concatenated into
 * SQL.
 */
using System;
namespace DB
{
public class ElencoParametri_Validation
{
public ElencoParametri_Validation()
{
}
}

public class ElencoParametri : EntityGeneric
{
/// <summary>
/// Column names as constants; VerificaOrdinamento uses them as the list of allowed sort columns.
/// </summary>
public struct Columns {
public const string IdParametro = "IdParametro";
public const string DescrizioneParametro = "DescrizioneParametro";
}

#region Variabili Private
/// <summary>
/// Nullable, so an unset key is sent as DBNull rather than 0.
/// </summary>
private int? _IdParametro;
private string _DescrizioneParametro;
#endregion
#region Costruttore
private bool _IsNew;
public ElencoParametri()
{
_IsNew = true;
}
#endregion
#region Metodi Classe
#region Public 
private static ElencoParametri GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
{
ElencoParametri rec = new ElencoParametri();
if (rd["IdParametro"] != System.DBNull.Value)
rec.IdParametro = System.Convert.ToInt32(rd["IdParametro"]);
if (rd["DescrizioneParametro"] != System.DBNull.Value)
rec.DescrizioneParametro = System.Convert.ToString(rd["DescrizioneParametro"]);
rec.IsNew = false;
return rec;
}

public static ElencoParametri_Collection GetAllCollection()
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM ElencoParametri ");
return GetByDataReader(cmd);
}

/// <summary>
/// Each comma-separated part must be exactly one column from Columns, optionally in brackets and
/// compared ignoring case, followed at most by ASC or DESC. For example, "[IdParametro] desc,
/// DescrizioneParametro" passes, while "IdParametro DESC X" fails because it has three tokens. Null
/// or empty input becomes a single empty part with zero tokens and is rejected. The original string
/// is returned unchanged.
/// </summary>
private static string VerificaOrdinamento(string ColsOrder)
{
string[] colonne = { Columns.IdParametro, Columns.DescrizioneParametro };
foreach (string parte in (ColsOrder ?? string.Empty).Split(','))
{
string[] tokens = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
if (tokens.Length < 1 || tokens.Length > 2)
throw new ArgumentException("Ordinamento non valido", "ColsOrder");
string nome = tokens[0].Trim('[', ']');
if (!Array.Exists(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase)))
throw new ArgumentException("Ordinamento non valido", "ColsOrder");
if (tokens.Length == 2 && !string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
throw new ArgumentException("Ordinamento non valido", "ColsOrder");
}
return ColsOrder;
}

public static ElencoParametri_Collection GetAllCollection_Ord(string ColsOrder)
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM ElencoParametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
return GetByDataReader(cmd);
}

public static System.Data.DataTable GetAllDatatable()
{
return TnetSql.ExecuteReader("SELECT * FROM ElencoParametri");
}

public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
{
return TnetSql.ExecuteReader("SELECT * FROM ElencoParametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
}

/// <summary>
/// Opens and disposes its own connection and reads totaleRigheQuery from the first row only,
/// ignoring it if absent. Any error is rethrown as a plain Exception with the original as
/// InnerException.
/// </summary>
public static ElencoParametri_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
{
ElencoParametri_Collection collection = new ElencoParametri_Collection();
System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
System.Data.SqlClient.SqlDataReader reader = null;
cmd.Connection = conn;
conn.Open();
bool primaRiga=true;
try
{
reader = cmd.ExecuteReader();

while (reader.Read())
{
if (primaRiga)
{
primaRiga=false;
try
{
collection.TotaleRighePerPaginazione = (Int32)reader["totaleRigheQuery"];
}
catch(Exception)
{
//Se si è scelto di non avere il totale di righe nel risulato, ignoro l'errore
}
}
collection.Add(GetByReaderRow(reader));
}
}
catch (System.Data.SqlClient.SqlException expsql)
{
throw new Exception(expsql.Message, expsql);
}
catch (System.Exception exp)
{
throw new Exception(exp.Message, exp);
}
finally
{
if (reader != null && !reader.IsClosed)
reader.Close();
conn.Close();
conn.Dispose();
}
return collection;
}

/// <summary>
/// Returns the first matching row, or null when no row has that IdParametro.
/// </summary>
public static ElencoParametri GetByPk(object par_IdParametro)
{
ElencoParametri_Query qry = new ElencoParametri_Query();
qry.AddWhereUguale("IdParametro", par_IdParametro);
ElencoParametri_Collection coll = qry.GetCollection();
if(coll.Count > 0)
return coll[0];
else
return null;
}
#endregion
#region Metodi di Istanza
/// <summary>
/// Null fields are sent as DBNull. The description is typed NVarChar.
/// </summary>
private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
{
System.Data.SqlClient.SqlParameter param;
if (this._IdParametro == null)
param = new System.Data.SqlClient.SqlParameter("@IdParametro", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@IdParametro", this._IdParametro);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
if (this._DescrizioneParametro == null)
param = new System.Data.SqlClient.SqlParameter("@DescrizioneParametro", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@DescrizioneParametro", this._DescrizioneParametro);
param.SqlDbType = System.Data.SqlDbType.NVarChar;
cmd.Parameters.Add(param);
}

public System.Data.SqlClient.SqlCommand GetInsertCommand()
{
// The check runs before the command is built, so an over-long description throws here and nothing
// reaches the database.
this.Verifica();
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
this.AddParameters(cmd);
cmd.CommandText = "INSERT INTO ElencoParametri(IdParametro, DescrizioneParametro) VALUES (@IdParametro, @DescrizioneParametro)";
return cmd;
}

public int Insert()
{
System.Data.SqlClient.SqlCommand cmd = this.GetInsertCommand();
return TnetSql.ExecuteNonQuery(cmd);
}

public System.Data.SqlClient.SqlCommand GetUpdateCommand()
{
this.Verifica();
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
this.AddParameters(cmd);
cmd.CommandText = "UPDATE ElencoParametri SET DescrizioneParametro = @DescrizioneParametro WHERE IdParametro = @IdParametro";
return cmd;
}

public int Update()
{
System.Data.SqlClient.SqlCommand cmd = this.GetUpdateCommand();
return TnetSql.ExecuteNonQuery(cmd);
}

public System.Data.SqlClient.SqlCommand GetDeleteCommand()
{
// Sends only the key parameter and skips Verifica, because the description plays no part in the
// delete.
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
System.Data.SqlClient.SqlParameter param;
if (this._IdParametro == null)
param = new System.Data.SqlClient.SqlParameter("@IdParametro", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@IdParametro", this._IdParametro);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
cmd.CommandText = "DELETE ElencoParametri WHERE IdParametro = @IdParametro";
return cmd;
}

public int Delete()
{
System.Data.SqlClient.SqlCommand cmd = this.GetDeleteCommand();
return TnetSql.ExecuteNonQuery(cmd);
}

/// <summary>
/// IsNew becomes false only after Insert returns, so a second Save updates the same row. If Insert
/// throws, IsNew stays true.
/// </summary>
public void Save()
{
if (this.IsNew)
{
this.Insert();
this.IsNew = false;
}
else
this.Update();
}

public System.Data.SqlClient.SqlCommand GetSaveCommand()
{
if (this.IsNew)
return this.GetInsertCommand();
else
return this.GetUpdateCommand();
}
/// <summary>
/// Null and empty values pass. A description of 100 characters passes and one of 101 throws,
/// matching the limit GetLength reports.
/// </summary>
private void Verifica()
{
if ( ! string.IsNullOrEmpty(this._DescrizioneParametro) && this._DescrizioneParametro.Length > 100 )
throw new Exception("Campo DescrizioneParametro: la lunghezza eccede i 100 caratteri consentiti");
}

#endregion
#endregion
#region Proprietà

public int? IdParametro
{
set{this._IdParametro = value;}
get{return this._IdParametro;}
}

public string DescrizioneParametro
{
set{this._DescrizioneParametro = value;}
get{return this._DescrizioneParametro;}
}

/// <summary>
/// A null IdParametro converts to 0, and the catch also returns 0 if the conversion fails.
/// </summary>
public int NN_IdParametro
{
get 
{
try
{
return System.Convert.ToInt32 (this._IdParametro);
}
catch
{
return 0;
}
}
}

public bool IsNew
{
set {this._IsNew = value;}
get{return this._IsNew;}
}
/// <summary>
/// Returns 100 for "DescrizioneParametro" and -1 for any other name, including IdParametro. The
/// match is case-sensitive.
/// </summary>
public static int GetLength(string campo)
{
switch (campo)
{
case "DescrizioneParametro" : return 100 ;
default : return -1 ;
}
}
#endregion
}
}
