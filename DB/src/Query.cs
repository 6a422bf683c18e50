/*
 * Builds a parameterised SQL Server query step by step, then runs it or returns the command. The
 * select text and the column-to-SqlDbType map are protected and are never assigned here, so a
 * derived class has to fill them. Each AddWhere method appends one condition to the shared where
 * string and, when it takes a value, adds one SqlParameter to the shared cmd. The AddOrderBy
 * methods grow the orderby string. Only the Get methods join select, where and orderby into
 * cmd.CommandText, so every condition must be added before one of them is called.
 */
using System;

using System.Data.SqlClient;
using System.Data;

using Utility;

/// <summary>
/// Plain holder for a form title and a ModoRiga value, and the element type of
/// EntityGeneric_Collection.
/// </summary>
public class EntityGeneric
{
    public EntityGeneric()
    {
    }

    private string _titoloForm;
    public string TitoloForm
    {
        get { return _titoloForm; }
        set { _titoloForm = value; }
    }
    private ModoRiga _modoriga;
    public ModoRiga modoriga
    {
        get { return _modoriga; }
        set { _modoriga = value; }
    }
}


public class EntityQuery
{
    /// <summary>
    /// With prog at 0, the first condition added opens with WHERE.
    /// </summary>
    protected EntityQuery()
    {
        @where = "";
        orderby = "";
        prog = 0;
        cmd = new SqlCommand();
    }
    public EntityQuery(int iniz)
    {
        @where = "";
        orderby = "";
        prog = iniz;
        cmd = new SqlCommand();
    }

    // Usare prima di qualsiasi AddWhere ecc 
    public void AddOr() { addOr = true; }
    /// <summary>
    /// Starts empty and only grows. It holds " WHERE " plus the conditions joined without
    /// parentheses, so SQL precedence applies: A, then AddOr, then B, then C gives A OR (B AND C).
    /// </summary>
    protected string @where;
    protected string orderby;
    /// <summary>
    /// Never assigned here. If it is left null, the Get methods concatenate it as empty text, but
    /// GetSqlCommandPaged throws when it calls Replace.
    /// </summary>
    protected string select;
    protected string selectTop1;

    /// <summary>
    /// Goes up once per condition, including conditions with no parameter. It numbers the
    /// parameters, and its value 1 marks the clause that needs WHERE.
    /// </summary>
    private int prog;
    protected SqlCommand cmd;
    /// <summary>
    /// Cleared after every condition, so one AddOr affects only the next join. Set before the first
    /// condition, it is ignored and cleared.
    /// </summary>
    private bool addOr;

    // SETTARE I CAMPI PER IL TIPO 
    protected EntityQuery_ColumnSqlDbType ColumnCollectionSqldbtype;

    /// <summary>
    /// Recomposes CommandText on the same cmd each call and passes it to TnetSql.ExecuteReader
    /// together with every parameter added so far.
    /// </summary>
    public DataTable GetDatatable()
    {
        // compongo il comando da inviare
        cmd.CommandText = select + " " + @where + " " + orderby;
        return TnetSql.ExecuteReader(cmd);
    }

    /// <summary>
    /// Same composition, but executes through TnetSql.ExecuteReaderBus with the given idDb.
    /// </summary>
    public DataTable GetDatatable(string idDb)
    {
        // compongo il comando da inviare
        cmd.CommandText = select + " " + @where + " " + orderby;
        return TnetSql.ExecuteReaderBus(cmd, idDb);
    }
    
    public SqlCommand GetSqlCommand()
    {
        // compongo il comando da inviare

        cmd.CommandText = select + " " + @where + " " + orderby;
        return cmd;
    }

    public SqlCommand GetSqlCommand(string sql)
    {
        // compongo il comando da inviare
        cmd.CommandText = sql + " " + @where + " " + orderby;
        return cmd;
    }
    /// <summary>
    /// An empty ordineGriglia throws before anything else, because ROW_NUMBER needs an ORDER BY.
    /// </summary>
    public SqlCommand GetSqlCommandPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
    {
        // compongo il comando da inviare
        if (string.IsNullOrEmpty(ordineGriglia))
            throw new Exception("Impostare l'ordine della griglia per usare la paginazione");

        cmd.CommandText = select + " " + @where + " " + orderby;
        // ROW_NUMBER is inserted only by replacing the exact text "SELECT * FROM (" in select. For
        // example, with ordineGriglia "Codice", that becomes "SELECT *, ROW_NUMBER() OVER (ORDER
        // BY Codice) AS 'RowNumber' FROM (". The where text goes inside the Dett expression, so
        // totaleRigheQuery counts every filtered row before paging. The row window comes from
        // TnetPager, and orderby is applied outside to the page.
        cmd.CommandText = "WITH Dett AS ( " +
            select.Replace("SELECT * FROM (", "SELECT *, ROW_NUMBER() OVER (ORDER BY " + ordineGriglia + ") " +
                              " AS 'RowNumber' FROM (") + " " + @where + ") " +
            " SELECT (SELECT count(*) FROM Dett) totaleRigheQuery, * FROM Dett" +
            " WHERE RowNumber BETWEEN " + TnetPager.inizio(numPagina, dimPagina).ToString() + " AND " +
                TnetPager.fine(numPagina, dimPagina).ToString() + " " + orderby;

        return cmd;
    }
    public void AddWhere(string testo, object valParametro,
        System.Data.SqlDbType tipoParametro)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + testo.Replace("[PARAMETRO]", "@P" + prog.ToString());
        var Prm1 = new SqlParameter("@P" + prog.ToString(), valParametro);
        Prm1.SqlDbType = tipoParametro;
        cmd.Parameters.Add(Prm1);
    }
    /// <summary>
    /// The text goes in raw with no parameter, but it still uses up a counter value, so later
    /// parameter numbers skip it.
    /// </summary>
    public void AddWhereSql(string testoSql)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + testoSql;
    }
    public void AddWhereUguale(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  =  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereLike(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + " LIKE " + " @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereDiverso(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  <>  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMaggiore(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  >  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMaggioreUguale(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  >=  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMinore(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  <  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMinoreUguale(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + "  <=  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    /// <summary>
    /// An empty array adds nothing and leaves both prog and addOr untouched, so a pending OR
    /// carries over to the next condition. A null array throws on Length.
    /// </summary>
    public void AddWhereIn(string campo, object[] values)
    {
        if (values.Length > 0)
        {
            prog = prog + 1;
            SqlDbType sqldbtype = ColumnCollectionSqldbtype[campo];
            if ((prog == 1))
                @where = @where + " WHERE ";
            else
                @where = @where + (addOr ? " OR " : " AND ");

            addOr = false;
            @where = @where + campo + " IN ( ";
            for (int i = 0; i <= values.Length - 1; i++)
            {
                if ((i > 0))
                    @where = @where + ", ";
                // Each item gets its own parameter with an index suffix. At prog 3, two values
                // give " IN (  @P3_0,  @P3_1 ) ", with both parameters typed as the column.
                @where = @where + " @P" + prog.ToString() + "_" + i.ToString();
                var Prm1 = new SqlParameter("@P" + prog.ToString() + "_" + i.ToString(), values[i]);
                Prm1.SqlDbType = sqldbtype;
                cmd.Parameters.Add(Prm1);
            }
            @where = @where + " ) ";
        }
    }
    public void AddWhereBetween(string campo, object valueDa,
                    object valueA)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + " BETWEEN @P" + prog.ToString() + "Da AND @P" + prog.ToString() + "A";
        var Prm1 = new SqlParameter("@P" + prog.ToString() + "Da", valueDa);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
        var Prm2 = new SqlParameter("@P" + prog.ToString() + "A", valueA);
        Prm2.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm2);
    }
    /// <summary>
    /// Takes no value, so no parameter is added, but the counter still advances.
    /// </summary>
    public void AddWhereIsNull(string campo)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + " IS NULL ";
    }
    public void AddWhereIsNotNull(string campo)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + campo + " IS NOT NULL ";
    }

    /// <summary>
    /// The first call writes " ORDER BY"; later calls append with a comma. Mixed with
    /// AddOrderByDesc, "A" then "B" gives " ORDER BY A, B DESC".
    /// </summary>
    public void AddOrderBy(string campo)
    {
        if (orderby == string.Empty)
            orderby = " ORDER BY " + campo;
        else
            orderby = orderby + ", " + campo;
    }
    public void AddOrderByDesc(string campo)
    {
        if (orderby == string.Empty)
            orderby = " ORDER BY " + campo + " DESC";
        else
            orderby = orderby + ", " + campo + " DESC";

    }


    /// <summary>
    /// The column is cast to date, which drops its time part. The parameter still gets the column's
    /// mapped type, not SqlDbType.Date. The other ...Data methods follow the same pattern with
    /// their own operators.
    /// </summary>
    public void AddWhereUgualeData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)   =  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereDiversoData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)  <>  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMaggioreData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)    >  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);

    }
    public void AddWhereMaggioreUgualeData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)     >=  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    public void AddWhereMinoreData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)   <  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }
    /// <summary>
    /// Includes the whole target day, because both sides compare dates without times.
    /// </summary>
    public void AddWhereMinoreUgualeData(string campo, object value)
    {
        prog = prog + 1;
        if ((prog == 1))
            @where = @where + " WHERE ";
        else
            @where = @where + (addOr ? " OR " : " AND ");

        addOr = false;
        @where = @where + " CAST(" + campo + " as date)  <=  @P" + prog.ToString();
        var Prm1 = new SqlParameter("@P" + prog.ToString(), value);
        Prm1.SqlDbType = ColumnCollectionSqldbtype[campo];
        cmd.Parameters.Add(Prm1);
    }

}
