using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB {
  /// <summary>
  /// Description of DirittiGruppi_Temp.
  /// </summary>
  [Serializable()]
  public class DirittiGruppi_Temp_Collection : List<DirittiGruppi_Temp> {
    int _totaleRighePerPaginazione;

    public DirittiGruppi_Temp_Collection() : base() {
    }

    public int TotaleRighePerPaginazione {
      get {
        return _totaleRighePerPaginazione;
      }
      set {
        _totaleRighePerPaginazione = value;
      }
    }
  }

  public class DirittiGruppi_Temp : EntityGeneric {
    public struct Columns {
      public const string instid = "instid";
      public const string CodGruppo = "CodGruppo";
      public const string Tipo = "Tipo";
      public const string Codice = "Codice";
      public const string Descrizione = "Descrizione";
      public const string Lettura = "Lettura";
      public const string Scrittura = "Scrittura";
      public const string CopiaFile = "CopiaFile";
    }

    int? _instid;
    string _CodGruppo;
    string _Tipo;
    int? _Codice;
    string _Descrizione;
    string _Lettura;
    string _Scrittura;
    string _CopiaFile;
    bool _IsNew;

    #region Campi

    public int? instid {
      get {
        return _instid;
      }
      set {
        _instid = value;
      }
    }
    public string CodGruppo {
      get {
        return _CodGruppo;
      }
      set {
        _CodGruppo = value;
      }
    }
    public string Tipo {
      get {
        return _Tipo;
      }
      set {
        _Tipo = value;
      }
    }
    public int? Codice {
      get {
        return _Codice;
      }
      set {
        _Codice = value;
      }
    }
    public string Descrizione {
      get {
        return _Descrizione;
      }
      set {
        _Descrizione = value;
      }
    }
    public string Lettura {
      get {
        return _Lettura;
      }
      set {
        _Lettura = value;
      }
    }
    public string Scrittura {
      get {
        return _Scrittura;
      }
      set {
        _Scrittura = value;
      }
    }
    public string CopiaFile {
      get {
        return _CopiaFile;
      }
      set {
        _CopiaFile = value;
      }
    }
    #endregion

    #region Proprieta di utilita
    /// <summary>
    /// Ritorna campo instid Not Nullable
    /// </summary>
    public int NN_instid {
      get {
        try {
          return (System.Convert.ToInt32(_instid));
        } catch (Exception) {
          return 0;
        }
      }
    }
    /// <summary>
    /// Ritorna campo Codice Not Nullable
    /// </summary>
    public int NN_Codice {
      get {
        try {
          return (System.Convert.ToInt32(_Codice));
        } catch (Exception) {
          return 0;
        }
      }
    }
    /// <summary>
    /// Ritorna un valore booleano che indica se l'istanza è "nuova" e il metodo Save eseguirà una insert
    /// </summary>
    public bool IsNew {
      get {
        return _IsNew;
      }
      set {
        _IsNew = value;
      }
    }
    #endregion

    #region Costruttori
    public DirittiGruppi_Temp() {
      _IsNew = true;
      _Descrizione = "";
      _Lettura = "S";
      _Scrittura = "S";
      _CopiaFile = "S";
    }
    #endregion

    /// <summary>
    /// Popola i campi dell'istanza corrente da un SqlDataReader
    /// </summary>
    /// <param name="rd">
    /// Il reader da cui leggere i dati
    /// </param>
    static DirittiGruppi_Temp GetByReaderRow(SqlDataReader rd) {
      DirittiGruppi_Temp DirittiGruppi_TempItem = new DirittiGruppi_Temp();
      if (rd["instid"] != DBNull.Value) {
        DirittiGruppi_TempItem.instid = System.Convert.ToInt32(rd["instid"]);
      }

      if (rd["CodGruppo"] != DBNull.Value) {
        DirittiGruppi_TempItem.CodGruppo = System.Convert.ToString(rd["CodGruppo"]);
      }

      if (rd["Tipo"] != DBNull.Value) {
        DirittiGruppi_TempItem.Tipo = System.Convert.ToString(rd["Tipo"]);
      }

      if (rd["Codice"] != DBNull.Value) {
        DirittiGruppi_TempItem.Codice = System.Convert.ToInt32(rd["Codice"]);
      }

      if (rd["Descrizione"] != DBNull.Value) {
        DirittiGruppi_TempItem.Descrizione = System.Convert.ToString(rd["Descrizione"]);
      }

      if (rd["Lettura"] != DBNull.Value) {
        DirittiGruppi_TempItem.Lettura = System.Convert.ToString(rd["Lettura"]);
      }

      if (rd["Scrittura"] != DBNull.Value) {
        DirittiGruppi_TempItem.Scrittura = System.Convert.ToString(rd["Scrittura"]);
      }

      if (rd["CopiaFile"] != DBNull.Value) {
        DirittiGruppi_TempItem.CopiaFile = System.Convert.ToString(rd["CopiaFile"]);
      }


      DirittiGruppi_TempItem.IsNew = false;
      return DirittiGruppi_TempItem;
    }

    /// <summary>
    /// Verifica che le colonne di ordinamento contengano solo nomi di colonna, virgole e spazi
    /// </summary>
    static string VerificaOrdinamento(string ColsOrder) {
      if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase)) {
        throw new ArgumentException("Colonne di ordinamento non valide");
      }
      return ColsOrder;
    }

    /// <summary>
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppi_Temp_Collection estratti da tutti i record di DirittiGruppi_Temp
    /// </summary>
    public static DirittiGruppi_Temp_Collection GetAllCollection() {
      return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppi_Temp "));
    }
    /// <summary>
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppi_Temp_Collection estratti da tutti i record di DirittiGruppi_Temp con ordinamento della query
    /// </summary>
    /// <param name="ColsOrder">
    /// Colonne di ordinamento
    /// </param>
    public static DirittiGruppi_Temp_Collection GetAllCollection_Ord(string ColsOrder) {
      return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppi_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
    }

    /// <summary>
    // Ritorna tutti i record di DirittiGruppi_Temp in un datatable
    /// </summary>
    public static DataTable GetAllDatatable() {
      return TnetSql.ExecuteReader("SELECT * FROM DirittiGruppi_Temp");
    }
    /// <summary>
    // Ritorna tutti i record di DirittiGruppi_Temp in un datatable con ordinamento della query
    /// </summary>
    /// <param name="ColsOrder">
    /// Colonne di ordinamento
    /// </param>
    public static DataTable GetAllDatatable_Ord(string ColsOrder) {
      return TnetSql.ExecuteReader("SELECT * FROM DirittiGruppi_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
    }

    /// <summary>
    /// Ritorna una collezione composta da oggetti di tipo DirittiGruppi_Temp_Collection
    /// </summary>
    /// <param name="cmd">
    /// SqlCommand da eseguire
    /// </param>
    public static DirittiGruppi_Temp_Collection GetByDataReader(SqlCommand cmd) {
      DirittiGruppi_Temp_Collection collection = new DirittiGruppi_Temp_Collection();
      SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
      SqlDataReader rd = null;
      cmd.Connection = cn;
      cn.Open();
      bool Primo = true;
      try {
        rd = cmd.ExecuteReader();
        while (rd.Read()) {
          // aggiorna il total count delle righe solo la prima volta
          if (Primo) {
            Primo = false;
            try {
              collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
            } catch (Exception) {
            }
          }
          collection.Add(GetByReaderRow(rd));
        }
      } catch (SqlException SqlExc) {
        throw new Exception(SqlExc.Message, SqlExc);
      } catch (Exception Exc) {
        throw new Exception(Exc.Message, Exc);
      } finally {
        if (rd != null && !rd.IsClosed) rd.Close();
        cn.Close();
        cn.Dispose();
      }
      return collection;
    }

    /// <summary>
    /// Ritorna una istanza di tipo DirittiGruppi_Temp filtrata sulla pk  da SqlCommand
    /// </summary>
    public static DirittiGruppi_Temp GetByPk( object par_instid, object par_CodGruppo, object par_Tipo, object par_Codice) {
      DirittiGruppi_Temp_Query Q = new DirittiGruppi_Temp_Query();
      Q.AddWhereUguale(DirittiGruppi_Temp.Columns.instid, par_instid);
      Q.AddWhereUguale(DirittiGruppi_Temp.Columns.CodGruppo, par_CodGruppo);
      Q.AddWhereUguale(DirittiGruppi_Temp.Columns.Tipo, par_Tipo);
      Q.AddWhereUguale(DirittiGruppi_Temp.Columns.Codice, par_Codice);
      DirittiGruppi_Temp_Collection c = Q.GetCollection();
      if (c.Count > 0) return c[0]; else return null;
    }


    #region INSERT, UPDATE, DELETE

    /// <summary>
    /// Aggiunge i parametri al comando per l'inserimento, utilizzato sia per le insert che per le update.
    /// Assegna alle proprietà con valore null ad un parametro NULL
    /// </summary>
    private void AddParameters(SqlCommand cmd) {
      SqlParameter par_instid;
      if (_instid ==  null)  {
        par_instid = new SqlParameter("@instid", DBNull.Value);
      } else {
        par_instid = new SqlParameter("@instid", _instid);
      }
      par_instid.SqlDbType = System.Data.SqlDbType.Int;
      cmd.Parameters.Add(par_instid);
      SqlParameter par_CodGruppo;
      if (_CodGruppo ==  null)  {
        par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
      } else {
        par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
      }
      par_CodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodGruppo);
      SqlParameter par_Tipo;
      if (_Tipo ==  null)  {
        par_Tipo = new SqlParameter("@Tipo", DBNull.Value);
      } else {
        par_Tipo = new SqlParameter("@Tipo", _Tipo);
      }
      par_Tipo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_Tipo);
      SqlParameter par_Codice;
      if (_Codice ==  null)  {
        par_Codice = new SqlParameter("@Codice", DBNull.Value);
      } else {
        par_Codice = new SqlParameter("@Codice", _Codice);
      }
      par_Codice.SqlDbType = System.Data.SqlDbType.Int;
      cmd.Parameters.Add(par_Codice);
      SqlParameter par_Descrizione;
      if (_Descrizione ==  null)  {
        par_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
      } else {
        par_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
      }
      par_Descrizione.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_Descrizione);
      SqlParameter par_Lettura;
      if (_Lettura ==  null)  {
        par_Lettura = new SqlParameter("@Lettura", DBNull.Value);
      } else {
        par_Lettura = new SqlParameter("@Lettura", _Lettura);
      }
      par_Lettura.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_Lettura);
      SqlParameter par_Scrittura;
      if (_Scrittura ==  null)  {
        par_Scrittura = new SqlParameter("@Scrittura", DBNull.Value);
      } else {
        par_Scrittura = new SqlParameter("@Scrittura", _Scrittura);
      }
      par_Scrittura.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_Scrittura);
      SqlParameter par_CopiaFile;
      if (_CopiaFile ==  null)  {
        par_CopiaFile = new SqlParameter("@CopiaFile", DBNull.Value);
      } else {
        par_CopiaFile = new SqlParameter("@CopiaFile", _CopiaFile);
      }
      par_CopiaFile.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CopiaFile);
    }

    /// <summary>
    /// Esegue l'inserimento dell'istanza corrente nel database
    /// </summary>
    public SqlCommand GetInsertCommand() {
      Verifica();
      SqlCommand cmd = new SqlCommand();
      AddParameters(cmd);
      cmd.CommandText = "INSERT INTO DirittiGruppi_Temp(instid, CodGruppo, Tipo, Codice, Descrizione, Lettura, Scrittura, CopiaFile) VALUES (@instid, @CodGruppo, @Tipo, @Codice, @Descrizione, @Lettura, @Scrittura, @CopiaFile)";
      return cmd;
    }

    /// <summary>
    /// Esegue l'inserimento dell'istanza corrente nel database
    /// </summary>
    public int Insert() {
      return TnetSql.ExecuteNonQuery(GetInsertCommand());
    }

    /// <summary>
    /// Esegue l'aggiornamento dell'istanza corrente nel database
    /// </summary>
    public SqlCommand GetUpdateCommand() {
      Verifica();
      SqlCommand cmd = new SqlCommand();
      AddParameters(cmd);
      cmd.CommandText = "UPDATE DirittiGruppi_Temp SET Descrizione = @Descrizione,Lettura = @Lettura,Scrittura = @Scrittura,CopiaFile = @CopiaFile WHERE instid = @instid AND CodGruppo = @CodGruppo AND Tipo = @Tipo AND Codice = @Codice";
      return cmd;
    }

    /// <summary>
    /// Esegue l'aggiornamento dell'istanza corrente nel database
    /// </summary>
    public int Update() {
      return TnetSql.ExecuteNonQuery(GetUpdateCommand());
    }

    /// <summary>
    /// Esegue la delete dell'istanza corrente nel database
    /// </summary>
    public SqlCommand GetDeleteCommand() {
      SqlCommand cmd = new SqlCommand();
      SqlParameter par_instid;
      if (_instid ==  null)  {
        par_instid = new SqlParameter("@instid", DBNull.Value);
      } else {
        par_instid = new SqlParameter("@instid", _instid);
      }
      par_instid.SqlDbType = System.Data.SqlDbType.Int;
      cmd.Parameters.Add(par_instid);
      SqlParameter par_CodGruppo;
      if (_CodGruppo ==  null)  {
        par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
      } else {
        par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
      }
      par_CodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodGruppo);
      SqlParameter par_Tipo;
      if (_Tipo ==  null)  {
        par_Tipo = new SqlParameter("@Tipo", DBNull.Value);
      } else {
        par_Tipo = new SqlParameter("@Tipo", _Tipo);
      }
      par_Tipo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_Tipo);
      SqlParameter par_Codice;
      if (_Codice ==  null)  {
        par_Codice = new SqlParameter("@Codice", DBNull.Value);
      } else {
        par_Codice = new SqlParameter("@Codice", _Codice);
      }
      par_Codice.SqlDbType = System.Data.SqlDbType.Int;
      cmd.Parameters.Add(par_Codice);
      cmd.CommandText = "DELETE DirittiGruppi_Temp WHERE instid = @instid AND CodGruppo = @CodGruppo AND Tipo = @Tipo AND Codice = @Codice";
      return cmd;
    }

    /// <summary>
    /// Esegue la delete dell'istanza corrente nel database
    /// </summary>
    public int Delete() {
      return TnetSql.ExecuteNonQuery(GetDeleteCommand());
    }

    /// <summary>
    /// Esegue l'inserimento o l'aggiornamento dell'istanza corrente nel database a seconda del valore ritornato dalla properietà IsNew
    /// </summary>
    public void Save() {
      if (IsNew) {
        Insert();
      } else {
        Update();
      }
    }
    /// <summary>
    /// Esegue l'inserimento o l'aggiornamento dell'istanza corrente nel database a seconda del valore ritornato dalla properietà IsNew
    /// </summary>
    public SqlCommand   GetSaveCommand() {
      if (IsNew) {
        return GetInsertCommand();
      } else {
        return GetUpdateCommand();
      }
    }

    /// <summary>
    /// Esegue la convalida del valore dei campi
    /// </summary>
    void Verifica() {
      if (!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50) {
        throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1) {
        throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 255) {
        throw new Exception("Campo Descrizione: la lunghezza eccede i 255 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Lettura) && _Lettura.Length > 1) {
        throw new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Scrittura) && _Scrittura.Length > 1) {
        throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_CopiaFile) && _CopiaFile.Length > 1) {
        throw new Exception("Campo CopiaFile: la lunghezza eccede i 1 caratteri consentiti");
      }
    }
    #endregion
 
  } // End Class


  #region Classe Helper per la Query

  /// <summary>
  /// Classe Query che permette di creare dinamicamente la where condition delle select (eliminando la possibilita di SqlInjections)'
  /// </summary>
  public class DirittiGruppi_Temp_Query : EntityQuery {
    public DirittiGruppi_Temp_Query() {

      this.select = "SELECT * FROM (SELECT * FROM DirittiGruppi_Temp) AS DirittiGruppi_Temp";
      this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiGruppi_Temp) AS DirittiGruppi_Temp";

      EntityQuery_ColumnSqlDbType DBCOL = new EntityQuery_ColumnSqlDbType();
      DBCOL.Add("instid", System.Data.SqlDbType.Int);
      DBCOL.Add("CodGruppo", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Tipo", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Codice", System.Data.SqlDbType.Int);
      DBCOL.Add("Descrizione", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Lettura", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Scrittura", System.Data.SqlDbType.VarChar);
      DBCOL.Add("CopiaFile", System.Data.SqlDbType.VarChar);

      this.ColumnCollectionSqldbtype = DBCOL;
    }

    /// <summary>
    /// Ritorna la SqlCommand corrente utilizzata per ottenere la collection tramite GetCollection 
    /// </summary>
    public DirittiGruppi_Temp_Collection GetCollection() {
      return DirittiGruppi_Temp.GetByDataReader(GetSqlCommand());
    }

    /// <summary>
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppi_Temp_Collection modificando per limitare    alla pagina numero PaginaCorrente (0=pagina 1,1=pagina2..) e dimensione pagina numero DimPagina
    /// </summary>
    public DirittiGruppi_Temp_Collection GetCollectionPaged(int? numPagina,  int dimPagina, string ordineGriglia) {
      return DirittiGruppi_Temp.GetByDataReader(GetSqlCommandPaged(numPagina,  dimPagina, ordineGriglia));
    }
  }
  #endregion

}
