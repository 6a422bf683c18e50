using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB {
  /// <summary>
  /// Description of DirittiGruppiDitta_Temp.
  /// </summary>
  [Serializable()]
  public class DirittiGruppiDitta_Temp_Collection : List<DirittiGruppiDitta_Temp> {
    int _totaleRighePerPaginazione;

    public DirittiGruppiDitta_Temp_Collection() : base() {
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

  public class DirittiGruppiDitta_Temp : EntityGeneric {
    public struct Columns {
      public const string instid = "instid";
      public const string CodiceDitta = "CodiceDitta";
      public const string CodGruppo = "CodGruppo";
      public const string Descrizione = "Descrizione";
      public const string Lettura = "Lettura";
      public const string Scrittura = "Scrittura";
      public const string ConservazioneSost = "ConservazioneSost";
    }

    int? _instid;
    string _CodiceDitta;
    string _CodGruppo;
    string _Descrizione;
    string _Lettura;
    string _Scrittura;
    string _ConservazioneSost;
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
    public string CodiceDitta {
      get {
        return _CodiceDitta;
      }
      set {
        _CodiceDitta = value;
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
    public string ConservazioneSost {
      get {
        return _ConservazioneSost;
      }
      set {
        _ConservazioneSost = value;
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
    public DirittiGruppiDitta_Temp() {
      _IsNew = true;
      _Descrizione = "";
      _Lettura = "S";
      _Scrittura = "S";
      _ConservazioneSost = "N";
    }
    #endregion

    /// <summary>
    /// Popola i campi dell'istanza corrente da un SqlDataReader
    /// </summary>
    /// <param name="rd">
    /// Il reader da cui leggere i dati
    /// </param>
    static DirittiGruppiDitta_Temp GetByReaderRow(SqlDataReader rd) {
      DirittiGruppiDitta_Temp DirittiGruppiDitta_TempItem = new DirittiGruppiDitta_Temp();
      if (rd["instid"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.instid = System.Convert.ToInt32(rd["instid"]);
      }

      if (rd["CodiceDitta"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.CodiceDitta = System.Convert.ToString(rd["CodiceDitta"]);
      }

      if (rd["CodGruppo"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.CodGruppo = System.Convert.ToString(rd["CodGruppo"]);
      }

      if (rd["Descrizione"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.Descrizione = System.Convert.ToString(rd["Descrizione"]);
      }

      if (rd["Lettura"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.Lettura = System.Convert.ToString(rd["Lettura"]);
      }

      if (rd["Scrittura"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.Scrittura = System.Convert.ToString(rd["Scrittura"]);
      }

      if (rd["ConservazioneSost"] != DBNull.Value) {
        DirittiGruppiDitta_TempItem.ConservazioneSost = System.Convert.ToString(rd["ConservazioneSost"]);
      }


      DirittiGruppiDitta_TempItem.IsNew = false;
      return DirittiGruppiDitta_TempItem;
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
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppiDitta_Temp_Collection estratti da tutti i record di DirittiGruppiDitta_Temp
    /// </summary>
    public static DirittiGruppiDitta_Temp_Collection GetAllCollection() {
      return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppiDitta_Temp "));
    }
    /// <summary>
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppiDitta_Temp_Collection estratti da tutti i record di DirittiGruppiDitta_Temp con ordinamento della query
    /// </summary>
    /// <param name="ColsOrder">
    /// Colonne di ordinamento
    /// </param>
    public static DirittiGruppiDitta_Temp_Collection GetAllCollection_Ord(string ColsOrder) {
      return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppiDitta_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
    }

    /// <summary>
    // Ritorna tutti i record di DirittiGruppiDitta_Temp in un datatable
    /// </summary>
    public static DataTable GetAllDatatable() {
      return TnetSql.ExecuteReader("SELECT * FROM DirittiGruppiDitta_Temp");
    }
    /// <summary>
    // Ritorna tutti i record di DirittiGruppiDitta_Temp in un datatable con ordinamento della query
    /// </summary>
    /// <param name="ColsOrder">
    /// Colonne di ordinamento
    /// </param>
    public static DataTable GetAllDatatable_Ord(string ColsOrder) {
      return TnetSql.ExecuteReader("SELECT * FROM DirittiGruppiDitta_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
    }

    /// <summary>
    /// Ritorna una collezione composta da oggetti di tipo DirittiGruppiDitta_Temp_Collection
    /// </summary>
    /// <param name="cmd">
    /// SqlCommand da eseguire
    /// </param>
    public static DirittiGruppiDitta_Temp_Collection GetByDataReader(SqlCommand cmd) {
      DirittiGruppiDitta_Temp_Collection collection = new DirittiGruppiDitta_Temp_Collection();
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
    /// Ritorna una istanza di tipo DirittiGruppiDitta_Temp filtrata sulla pk  da SqlCommand
    /// </summary>
    public static DirittiGruppiDitta_Temp GetByPk( object par_instid, object par_CodiceDitta, object par_CodGruppo) {
      DirittiGruppiDitta_Temp_Query Q = new DirittiGruppiDitta_Temp_Query();
      Q.AddWhereUguale(DirittiGruppiDitta_Temp.Columns.instid, par_instid);
      Q.AddWhereUguale(DirittiGruppiDitta_Temp.Columns.CodiceDitta, par_CodiceDitta);
      Q.AddWhereUguale(DirittiGruppiDitta_Temp.Columns.CodGruppo, par_CodGruppo);
      DirittiGruppiDitta_Temp_Collection c = Q.GetCollection();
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
      SqlParameter par_CodiceDitta;
      if (_CodiceDitta ==  null)  {
        par_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
      } else {
        par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
      }
      par_CodiceDitta.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodiceDitta);
      SqlParameter par_CodGruppo;
      if (_CodGruppo ==  null)  {
        par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
      } else {
        par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
      }
      par_CodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodGruppo);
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
      SqlParameter par_ConservazioneSost;
      if (_ConservazioneSost ==  null)  {
        par_ConservazioneSost = new SqlParameter("@ConservazioneSost", DBNull.Value);
      } else {
        par_ConservazioneSost = new SqlParameter("@ConservazioneSost", _ConservazioneSost);
      }
      par_ConservazioneSost.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_ConservazioneSost);
    }

    /// <summary>
    /// Esegue l'inserimento dell'istanza corrente nel database
    /// </summary>
    public SqlCommand GetInsertCommand() {
      Verifica();
      SqlCommand cmd = new SqlCommand();
      AddParameters(cmd);
      cmd.CommandText = "INSERT INTO DirittiGruppiDitta_Temp(instid, CodiceDitta, CodGruppo, Descrizione, Lettura, Scrittura, ConservazioneSost) VALUES (@instid, @CodiceDitta, @CodGruppo, @Descrizione, @Lettura, @Scrittura, @ConservazioneSost)";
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
      cmd.CommandText = "UPDATE DirittiGruppiDitta_Temp SET Descrizione = @Descrizione,Lettura = @Lettura,Scrittura = @Scrittura,ConservazioneSost = @ConservazioneSost WHERE instid = @instid AND CodiceDitta = @CodiceDitta AND CodGruppo = @CodGruppo";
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
      SqlParameter par_CodiceDitta;
      if (_CodiceDitta ==  null)  {
        par_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
      } else {
        par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
      }
      par_CodiceDitta.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodiceDitta);
      SqlParameter par_CodGruppo;
      if (_CodGruppo ==  null)  {
        par_CodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
      } else {
        par_CodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
      }
      par_CodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
      cmd.Parameters.Add(par_CodGruppo);
      cmd.CommandText = "DELETE DirittiGruppiDitta_Temp WHERE instid = @instid AND CodiceDitta = @CodiceDitta AND CodGruppo = @CodGruppo";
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
      if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15) {
        throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50) {
        throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 200) {
        throw new Exception("Campo Descrizione: la lunghezza eccede i 200 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Lettura) && _Lettura.Length > 1) {
        throw new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_Scrittura) && _Scrittura.Length > 1) {
        throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
      }
      if (!string.IsNullOrEmpty(_ConservazioneSost) && _ConservazioneSost.Length > 1) {
        throw new Exception("Campo ConservazioneSost: la lunghezza eccede i 1 caratteri consentiti");
      }
    }
    #endregion
 
  } // End Class


  #region Classe Helper per la Query

  /// <summary>
  /// Classe Query che permette di creare dinamicamente la where condition delle select (eliminando la possibilita di SqlInjections)'
  /// </summary>
  public class DirittiGruppiDitta_Temp_Query : EntityQuery {
    public DirittiGruppiDitta_Temp_Query() {

      this.select = "SELECT * FROM (SELECT * FROM DirittiGruppiDitta_Temp) AS DirittiGruppiDitta_Temp";
      this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiGruppiDitta_Temp) AS DirittiGruppiDitta_Temp";

      EntityQuery_ColumnSqlDbType DBCOL = new EntityQuery_ColumnSqlDbType();
      DBCOL.Add("instid", System.Data.SqlDbType.Int);
      DBCOL.Add("CodiceDitta", System.Data.SqlDbType.VarChar);
      DBCOL.Add("CodGruppo", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Descrizione", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Lettura", System.Data.SqlDbType.VarChar);
      DBCOL.Add("Scrittura", System.Data.SqlDbType.VarChar);
      DBCOL.Add("ConservazioneSost", System.Data.SqlDbType.VarChar);

      this.ColumnCollectionSqldbtype = DBCOL;
    }

    /// <summary>
    /// Ritorna la SqlCommand corrente utilizzata per ottenere la collection tramite GetCollection 
    /// </summary>
    public DirittiGruppiDitta_Temp_Collection GetCollection() {
      return DirittiGruppiDitta_Temp.GetByDataReader(GetSqlCommand());
    }

    /// <summary>
    /// Ritorna una collezione composta dai soli elementi di tipo DirittiGruppiDitta_Temp_Collection modificando per limitare    alla pagina numero PaginaCorrente (0=pagina 1,1=pagina2..) e dimensione pagina numero DimPagina
    /// </summary>
    public DirittiGruppiDitta_Temp_Collection GetCollectionPaged(int? numPagina,  int dimPagina, string ordineGriglia) {
      return DirittiGruppiDitta_Temp.GetByDataReader(GetSqlCommandPaged(numPagina,  dimPagina, ordineGriglia));
    }
  }
  #endregion

}
