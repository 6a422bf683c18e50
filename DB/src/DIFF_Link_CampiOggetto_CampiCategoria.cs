/*
 * Maps rows of table DIFF_Link_CampiOggetto_CampiCategoria to objects and back. Static readers
 * build SQL and pass it to GetByDataReader, which turns each row into an object through
 * GetByReaderRow and marks it as not new. Instance methods build parameterized INSERT, UPDATE and
 * DELETE commands keyed on seven columns, with NomeCampoBus the only column an update changes.
 * IsNew, true after construction and false after reading, decides whether Save inserts or updates.
 * Two static methods copy one company's links, together with rows of DIFF_LinkOggettiCategorie, to
 * another company in one call to TnetSql.ExecuteTransaction.
 */
using System;
namespace DB
{
public class DIFF_Link_CampiOggetto_CampiCategoria : EntityGeneric
{
/// <summary>
/// Column names as constants; VerificaOrdinamento also uses them as the list of names allowed in an
/// ORDER BY.
/// </summary>
public struct Columns {
public const string AziendaBusiness = "AziendaBusiness";
public const string CodOggetto = "CodOggetto";
public const string TipologiaOggetto = "TipologiaOggetto";
public const string CodCategoria = "CodCategoria";
public const string NomeCampoBus = "NomeCampoBus";
public const string CodiceCampoBed = "CodiceCampoBed";
public const string Serie = "Serie";
public const string Registro = "Registro";
}

#region Variabili Private
private string _AziendaBusiness;
private string _CodOggetto;
private string _TipologiaOggetto;
/// <summary>
/// Nullable, so a missing value is sent as NULL by AddParameters; NN_CodCategoria offers a 0
/// fallback for reading.
/// </summary>
private int? _CodCategoria;
private string _NomeCampoBus;
private int? _CodiceCampoBed;
private string _Serie;
private string _Registro;
#endregion
#region Costruttore
private bool _IsNew;
public DIFF_Link_CampiOggetto_CampiCategoria()
{
_IsNew = true;
// New objects start with an empty NomeCampoBus, so an insert sends '' rather than NULL unless the
// property is changed.
_NomeCampoBus="";
}
#endregion
#region Metodi Classe
#region Public 
/// <summary>
/// Runs cmd on a new connection built from TnetSql.ConnectionString and returns one object per row.
/// Once reading has started, the reader and the connection are closed in finally, whether it
/// succeeds or fails.
/// </summary>
public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
{
DIFF_Link_CampiOggetto_CampiCategoria_Collection collection = new DIFF_Link_CampiOggetto_CampiCategoria_Collection();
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
// The total is read from the first row only. A query without a totaleRigheQuery column, or one
// whose value is not an Int32, leaves TotaleRighePerPaginazione unchanged instead of failing.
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
// Wrapping keeps the SqlException reachable through InnerException, but a caller catching
// SqlException directly will not match this plain Exception.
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
/// A column holding DBNull leaves its field at the constructor default: null for strings and int?,
/// '' for NomeCampoBus. Every column read here must be present in the result, otherwise the reader
/// indexer throws.
/// </summary>
public static DIFF_Link_CampiOggetto_CampiCategoria GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
{
DIFF_Link_CampiOggetto_CampiCategoria rec = new DIFF_Link_CampiOggetto_CampiCategoria();
if (rd["AziendaBusiness"] != System.DBNull.Value)
rec.AziendaBusiness = System.Convert.ToString(rd["AziendaBusiness"]);
if (rd["CodOggetto"] != System.DBNull.Value)
rec.CodOggetto = System.Convert.ToString(rd["CodOggetto"]);
if (rd["TipologiaOggetto"] != System.DBNull.Value)
rec.TipologiaOggetto = System.Convert.ToString(rd["TipologiaOggetto"]);
if (rd["CodCategoria"] != System.DBNull.Value)
rec.CodCategoria = System.Convert.ToInt32(rd["CodCategoria"]);
if (rd["NomeCampoBus"] != System.DBNull.Value)
rec.NomeCampoBus = System.Convert.ToString(rd["NomeCampoBus"]);
if (rd["CodiceCampoBed"] != System.DBNull.Value)
rec.CodiceCampoBed = System.Convert.ToInt32(rd["CodiceCampoBed"]);
if (rd["Serie"] != System.DBNull.Value)
rec.Serie = System.Convert.ToString(rd["Serie"]);
if (rd["Registro"] != System.DBNull.Value)
rec.Registro = System.Convert.ToString(rd["Registro"]);
// Rows read from the database already exist, so a later Save on them runs Update.
rec.IsNew = false;
return rec;
}

public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection()
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria ");
return GetByDataReader(cmd);
}

/// <summary>
/// Checks a caller-supplied ORDER BY list because it is joined into the SQL text, not passed as a
/// parameter. Each comma-separated item must be a known column name, optionally bracketed and in
/// any case, followed by nothing or by ASC/DESC. Example: 'Serie DESC, [CodOggetto]' passes; 'Serie
/// asc x' throws because it has three tokens. Null or empty input produces one empty item and
/// throws.
/// </summary>
private static string VerificaOrdinamento(string ColsOrder)
{
string[] colonne = { Columns.AziendaBusiness, Columns.CodOggetto, Columns.TipologiaOggetto, Columns.CodCategoria, Columns.NomeCampoBus, Columns.CodiceCampoBed, Columns.Serie, Columns.Registro };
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
// The original string is returned, not a normalized copy, so its brackets and spacing reach the
// SQL unchanged.
return ColsOrder;
}

public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetAllCollection_Ord(string ColsOrder)
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
return GetByDataReader(cmd);
}

public static System.Data.DataTable GetAllDatatable()
{
return TnetSql.ExecuteReader("SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria");
}

public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
{
return TnetSql.ExecuteReader("SELECT * FROM DIFF_Link_CampiOggetto_CampiCategoria ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
}

/// <summary>
/// Filters on the seven key columns (every column except NomeCampoBus) through the query object and
/// returns the first match, or null when there is none.
/// </summary>
public static DIFF_Link_CampiOggetto_CampiCategoria GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
{
DIFF_Link_CampiOggetto_CampiCategoria_Query qry = new DIFF_Link_CampiOggetto_CampiCategoria_Query();
qry.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
qry.AddWhereUguale("CodOggetto", par_CodOggetto);
qry.AddWhereUguale("TipologiaOggetto", par_TipologiaOggetto);
qry.AddWhereUguale("CodCategoria", par_CodCategoria);
qry.AddWhereUguale("CodiceCampoBed", par_CodiceCampoBed);
qry.AddWhereUguale("Serie", par_Serie);
qry.AddWhereUguale("Registro", par_Registro);
DIFF_Link_CampiOggetto_CampiCategoria_Collection coll = qry.GetCollection();
if(coll.Count > 0)
return coll[0];
else
return null;
}

/// <summary>
/// Serie is always filtered, with null becoming ''. CodCategoria is added only when it has a value,
/// and Registro is not filtered, so rows of every Registro come back. Convert.ToString turns a null
/// AziendaBus or CodOggettoBus into ''.
/// </summary>
public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByAziendaBusCodOggetto(object AziendaBus, object CodOggettoBus, string TipologiaOggetto, int? codiceCategoria, string serie)
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
string sql = "SELECT *  FROM DIFF_Link_CampiOggetto_CampiCategoria  WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto";
cmd.Parameters.AddWithValue("@AziendaBusiness", System.Convert.ToString(AziendaBus));
cmd.Parameters.AddWithValue("@CodOggetto", System.Convert.ToString(CodOggettoBus));
cmd.Parameters.AddWithValue("@TipologiaOggetto", TipologiaOggetto ?? string.Empty);
if (codiceCategoria.HasValue)
{
sql += " AND CodCategoria = @CodCategoria";
cmd.Parameters.AddWithValue("@CodCategoria", codiceCategoria.Value);
}
sql += " AND Serie = @Serie";
cmd.Parameters.AddWithValue("@Serie", serie ?? string.Empty);
cmd.CommandText = sql;
return GetByDataReader(cmd);
}

/// <summary>
/// Unlike the other overload, this one also filters Registro. codiceCategoria is an object
/// converted with Convert.ToInt32, so a value that cannot be converted throws before the query
/// runs.
/// </summary>
public static DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByAziendaBusCodOggetto(object AziendaBus, object CodOggettoBus, object codiceCategoria, string tipologiaOggetto, string serie, string registro)
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
string sql = "SELECT *  FROM DIFF_Link_CampiOggetto_CampiCategoria  WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND Serie = @Serie AND Registro = @Registro AND TipologiaOggetto = @TipologiaOggetto";
cmd.Parameters.AddWithValue("@AziendaBusiness", System.Convert.ToString(AziendaBus));
cmd.Parameters.AddWithValue("@CodOggetto", System.Convert.ToString(CodOggettoBus));
cmd.Parameters.AddWithValue("@Serie", serie ?? string.Empty);
cmd.Parameters.AddWithValue("@Registro", registro ?? string.Empty);
cmd.Parameters.AddWithValue("@TipologiaOggetto", tipologiaOggetto ?? string.Empty);
if (codiceCategoria != null)
{
sql += " AND CodCategoria = @CodCategoria";
cmd.Parameters.AddWithValue("@CodCategoria", System.Convert.ToInt32(codiceCategoria));
}
cmd.CommandText = sql;
return GetByDataReader(cmd);
}

#endregion
#region Metodi di Istanza
/// <summary>
/// Adds all eight parameters, mapping null fields to DBNull with explicit VarChar or Int types so
/// the server receives typed NULLs. The insert and update commands share it, and their SQL relies
/// on these parameter names.
/// </summary>
private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
{
System.Data.SqlClient.SqlParameter param;
if (this._AziendaBusiness == null)
param = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", this._AziendaBusiness);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._CodOggetto == null)
param = new System.Data.SqlClient.SqlParameter("@CodOggetto", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodOggetto", this._CodOggetto);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._TipologiaOggetto == null)
param = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", this._TipologiaOggetto);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._CodCategoria == null)
param = new System.Data.SqlClient.SqlParameter("@CodCategoria", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodCategoria", this._CodCategoria);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
if (this._NomeCampoBus == null)
param = new System.Data.SqlClient.SqlParameter("@NomeCampoBus", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@NomeCampoBus", this._NomeCampoBus);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._CodiceCampoBed == null)
param = new System.Data.SqlClient.SqlParameter("@CodiceCampoBed", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodiceCampoBed", this._CodiceCampoBed);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
if (this._Serie == null)
param = new System.Data.SqlClient.SqlParameter("@Serie", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@Serie", this._Serie);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._Registro == null)
param = new System.Data.SqlClient.SqlParameter("@Registro", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@Registro", this._Registro);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
}

public System.Data.SqlClient.SqlCommand GetInsertCommand()
{
// Length limits are checked before the command is built, so an oversized field throws here rather
// than at the database.
this.Verifica();
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
this.AddParameters(cmd);
cmd.CommandText = "INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria(AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie,Registro) VALUES (@AziendaBusiness, @CodOggetto, @TipologiaOggetto, @CodCategoria, @NomeCampoBus, @CodiceCampoBed, @Serie,@Registro)";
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
// Only NomeCampoBus is changed, and the seven key columns locate the row. Changing a key field in
// memory therefore targets a different row, and a null key field matches nothing, since a
// comparison with NULL is never true.
cmd.CommandText = "UPDATE DIFF_Link_CampiOggetto_CampiCategoria SET NomeCampoBus = @NomeCampoBus WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro ";
return cmd;
}

public int Update()
{
System.Data.SqlClient.SqlCommand cmd = this.GetUpdateCommand();
return TnetSql.ExecuteNonQuery(cmd);
}

/// <summary>
/// Replaces one object's links in the destination company with the origin's. It deletes the
/// destination rows for codiceOggetto in both tables, then copies the origin rows with
/// AziendaBusiness rewritten. Any exception yields false, and its message is not reported.
/// </summary>
public static bool DuplicaAssociazioniOggettoAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, string codiceOggetto)
{
bool tutto_ok = true;

try
{
TnetSqlCommandCollection _TnetColl = new TnetSqlCommandCollection();
System.Data.SqlClient.SqlCommand cmd1;

// The deletes run before the inserts, so the copied rows replace the destination's earlier rows
// instead of sitting next to them.
cmd1 = new System.Data.SqlClient.SqlCommand("DELETE DIFF_Link_CampiOggetto_CampiCategoria  WHERE AziendaBusiness = @AziendaBusinessDestinazione AND CodOggetto = @CodOggetto");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@CodOggetto", codiceOggetto ?? string.Empty);
_TnetColl.AddCommand(cmd1);

cmd1 = new System.Data.SqlClient.SqlCommand("DELETE FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaBusinessDestinazione AND CodOggetto = @CodOggetto");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@CodOggetto", codiceOggetto ?? string.Empty);
_TnetColl.AddCommand(cmd1);

// INSERT ... SELECT copies every matching origin row in one statement and changes only
// AziendaBusiness. ProgressivoTipo and the other columns not held by this class are copied as
// stored.
cmd1 = new System.Data.SqlClient.SqlCommand("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness,CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro) SELECT @AziendaBusinessDestinazione,CodOggetto,ProgressivoTipo,CodCategoria,Serie,TipologiaOggetto,ArchiviazioneAutomatica,FascicoloAutomatico,TabellaGestionale,ArchiviazioneConBarcode, Registro FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaBusinessOrigine AND CodOggetto = @CodOggetto");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@AziendaBusinessOrigine", AziendaBusinessOrigine ?? string.Empty);
cmd1.Parameters.AddWithValue("@CodOggetto", codiceOggetto ?? string.Empty);
_TnetColl.AddCommand(cmd1);

cmd1 = new System.Data.SqlClient.SqlCommand("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro) SELECT @AziendaBusinessDestinazione, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, Serie, CodiceCampoBed, NomeCampoBus, Registro FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaBusinessOrigine AND CodOggetto = @CodOggetto");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@AziendaBusinessOrigine", AziendaBusinessOrigine ?? string.Empty);
cmd1.Parameters.AddWithValue("@CodOggetto", codiceOggetto ?? string.Empty);
_TnetColl.AddCommand(cmd1);

// All four commands are passed together to TnetSql.ExecuteTransaction; an exception from it is
// caught below and turned into false.
TnetSql.ExecuteTransaction(_TnetColl);

tutto_ok = true;
}
catch (Exception)
{
tutto_ok = false;
}

return tutto_ok;
}
/// <summary>
/// Same steps as DuplicaAssociazioniOggettoAziende but for every object of the company: all
/// destination rows in both tables are deleted, then all origin rows are copied. errore stays empty
/// on success and holds the exception message on failure.
/// </summary>
public static bool DuplicaAssociazioneTraAziende(string AziendaBusinessOrigine, string AziendaBusinessDestinazione, out string errore)
{
errore = string.Empty;
bool tutto_ok = true;

try
{
TnetSqlCommandCollection _TnetColl = new TnetSqlCommandCollection();
System.Data.SqlClient.SqlCommand cmd1;

// A null destination becomes '', so the deletes then target rows whose AziendaBusiness is empty.
cmd1 = new System.Data.SqlClient.SqlCommand("DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness=@AziendaBusinessDestinazione");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
_TnetColl.AddCommand(cmd1);

cmd1 = new System.Data.SqlClient.SqlCommand("DELETE FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness=@AziendaBusinessDestinazione");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
_TnetColl.AddCommand(cmd1);

cmd1 = new System.Data.SqlClient.SqlCommand("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro)   Select @AziendaBusinessDestinazione ,CodOggetto, ProgressivoTipo, CodCategoria, TipologiaOggetto, ArchiviazioneAutomatica, Serie, FascicoloAutomatico, TabellaGestionale, ArchiviazioneConBarcode, Registro FROM DIFF_LinkOggettiCategorie  WHERE AziendaBusiness=@AziendaBusinessOrigine");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@AziendaBusinessOrigine", AziendaBusinessOrigine ?? string.Empty);
_TnetColl.AddCommand(cmd1);

cmd1 = new System.Data.SqlClient.SqlCommand("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) SELECT @AziendaBusinessDestinazione, CodOggetto, TipologiaOggetto, ProgressivoTipo, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness=@AziendaBusinessOrigine");
cmd1.Parameters.AddWithValue("@AziendaBusinessDestinazione", AziendaBusinessDestinazione ?? string.Empty);
cmd1.Parameters.AddWithValue("@AziendaBusinessOrigine", AziendaBusinessOrigine ?? string.Empty);
_TnetColl.AddCommand(cmd1);

TnetSql.ExecuteTransaction(_TnetColl);

tutto_ok = true;
}
catch (Exception exp)
{
errore = exp.Message;
tutto_ok = false;
}

return tutto_ok;
}
/// <summary>
/// Builds the seven key parameters as AddParameters does, minus NomeCampoBus, which the DELETE does
/// not use. Verifica is not called, so field lengths are not checked here.
/// </summary>
public System.Data.SqlClient.SqlCommand GetDeleteCommand()
{
System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
System.Data.SqlClient.SqlParameter param;
if (this._AziendaBusiness == null)
param = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", this._AziendaBusiness);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._CodOggetto == null)
param = new System.Data.SqlClient.SqlParameter("@CodOggetto", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodOggetto", this._CodOggetto);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._TipologiaOggetto == null)
param = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@TipologiaOggetto", this._TipologiaOggetto);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._CodCategoria == null)
param = new System.Data.SqlClient.SqlParameter("@CodCategoria", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodCategoria", this._CodCategoria);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
if (this._CodiceCampoBed == null)
param = new System.Data.SqlClient.SqlParameter("@CodiceCampoBed", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@CodiceCampoBed", this._CodiceCampoBed);
param.SqlDbType = System.Data.SqlDbType.Int;
cmd.Parameters.Add(param);
if (this._Serie == null)
param = new System.Data.SqlClient.SqlParameter("@Serie", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@Serie", this._Serie);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
if (this._Registro == null)
param = new System.Data.SqlClient.SqlParameter("@Registro", DBNull.Value);
else
param  = new System.Data.SqlClient.SqlParameter("@Registro", this._Registro);
param.SqlDbType = System.Data.SqlDbType.VarChar;
cmd.Parameters.Add(param);
// Every key field must be set: a NULL parameter compares as unknown in SQL, and the statement then
// deletes nothing.
cmd.CommandText = "DELETE DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro ";
return cmd;
}

public int Delete()
{
System.Data.SqlClient.SqlCommand cmd = this.GetDeleteCommand();
return TnetSql.ExecuteNonQuery(cmd);
}

/// <summary>
/// Runs Insert for new objects and Update otherwise. IsNew is not cleared after an insert, so a
/// second Save on the same new object runs Insert again unless the caller sets IsNew to false.
/// </summary>
public void Save()
{
if (this.IsNew)
this.Insert();
else
this.Update();
}

/// <summary>
/// Returns the command Save would run without executing it; the caller runs it, for example
/// together with other commands in one batch.
/// </summary>
public System.Data.SqlClient.SqlCommand GetSaveCommand()
{
if (this.IsNew)
return this.GetInsertCommand();
else
return this.GetUpdateCommand();
}
/// <summary>
/// Length limits per field: AziendaBusiness and NomeCampoBus 100, CodOggetto 16, TipologiaOggetto
/// 10, Serie 3, Registro 1. Null and empty strings pass. Example: a Serie of 'ABCD' has length 4,
/// which is over 3, so it throws.
/// </summary>
private void Verifica()
{
if ( ! string.IsNullOrEmpty(this._AziendaBusiness) && this._AziendaBusiness.Length > 100 )
throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
if ( ! string.IsNullOrEmpty(this._CodOggetto) && this._CodOggetto.Length > 16 )
throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
if ( ! string.IsNullOrEmpty(this._TipologiaOggetto) && this._TipologiaOggetto.Length > 10 )
throw new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti");
if ( ! string.IsNullOrEmpty(this._NomeCampoBus) && this._NomeCampoBus.Length > 100 )
throw new Exception("Campo NomeCampoBus: la lunghezza eccede i 100 caratteri consentiti");
if ( ! string.IsNullOrEmpty(this._Serie) && this._Serie.Length > 3 )
throw new Exception("Campo Serie: la lunghezza eccede i 1 caratteri consentiti");
if ( ! string.IsNullOrEmpty(this._Registro) && this._Registro.Length > 1 )
throw new Exception("Campo Registro: la lunghezza eccede i 1 caratteri consentiti");
}

#endregion
#endregion
#region Proprietà

public string AziendaBusiness
{
set{this._AziendaBusiness = value;}
get{return this._AziendaBusiness;}
}

public string CodOggetto
{
set{this._CodOggetto = value;}
get{return this._CodOggetto;}
}

public string TipologiaOggetto
{
set{this._TipologiaOggetto = value;}
get{return this._TipologiaOggetto;}
}

public int? CodCategoria
{
set{this._CodCategoria = value;}
get{return this._CodCategoria;}
}

public string NomeCampoBus
{
set{this._NomeCampoBus = value;}
get{return this._NomeCampoBus;}
}

public int? CodiceCampoBed
{
set{this._CodiceCampoBed = value;}
get{return this._CodiceCampoBed;}
}

public string Serie
{
set{this._Serie = value;}
get{return this._Serie;}
}
public string Registro
{
set { this._Registro = value; }
get { return this._Registro; }
}

/// <summary>
/// Non-null view of CodCategoria. A null value is boxed as null, which Convert.ToInt32 turns into
/// 0; so null gives 0 and 7 gives 7.
/// </summary>
public int NN_CodCategoria
{
get 
{
try
{
return System.Convert.ToInt32 (this._CodCategoria);
}
catch
{
return 0;
}
}
}

/// <summary>
/// Same fallback for CodiceCampoBed: null reads as 0.
/// </summary>
public int NN_CodiceCampoBed
{
get 
{
try
{
return System.Convert.ToInt32 (this._CodiceCampoBed);
}
catch
{
return 0;
}
}
}

/// <summary>
/// Set to true by the constructor and to false by GetByReaderRow; Save and GetSaveCommand branch on
/// it.
/// </summary>
public bool IsNew
{
set {this._IsNew = value;}
get{return this._IsNew;}
}
#endregion
}
}
