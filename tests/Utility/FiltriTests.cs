/*
 * Checks how filter words are turned into SQL fragments and grid operators by ClsOperatoreFiltro
 * and ClsFiltroGenerico, comparing exact strings, spacing included. GetStringWhereOperatoreSql
 * both returns the WHERE piece and rewrites its ref value, so each case resets valore before the
 * call. The other tests cover which words each field letter offers and how column type names
 * become SqlDbType values.
 */
using System.Data;
using Telerik.WinControls.Data;
using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// Gli operatori dei filtri: la parola scelta dall'utente diventa il pezzo di WHERE con i parametri @pN,
    /// l'operatore della griglia e di nuovo la parola; i tipi di campo diventano i tipi SQL dei parametri.
    /// </summary>
    public class FiltriTests
    {
        [Fact]
        public void OperatoreDiventaWhereConParametri()
        {
            string valore = "abc";
            // "contiene" puts the value between two % signs and yields a fragment with a trailing
            // space, unlike the other LIKE forms below.
            Assert.Equal(" LIKE @p1 ", ClsOperatoreFiltro.GetStringWhereOperatoreSql("contiene", 1, 0, ref valore));
            Assert.Equal("%abc%", valore);

            valore = "abc";
            Assert.Equal(" LIKE @p2", ClsOperatoreFiltro.GetStringWhereOperatoreSql("inizia per", 2, 0, ref valore));
            Assert.Equal("abc%", valore);

            valore = "abc";
            Assert.Equal(" LIKE @p3", ClsOperatoreFiltro.GetStringWhereOperatoreSql("finisce per", 3, 0, ref valore));
            Assert.Equal("%abc", valore);

            valore = "1";
            // With a nonzero second parameter number, "da" spans both parameters as a BETWEEN;
            // with 0 it becomes an open lower bound on the first parameter alone.
            Assert.Equal(" BETWEEN @p1 AND @p2", ClsOperatoreFiltro.GetStringWhereOperatoreSql("da", 1, 2, ref valore));
            Assert.Equal(">= @p1", ClsOperatoreFiltro.GetStringWhereOperatoreSql("da", 1, 0, ref valore));
            // Plain comparison words keep their symbol and are joined to the parameter with no
            // space, so "<=" with 4 gives "<=@p4".
            Assert.Equal("<=@p4", ClsOperatoreFiltro.GetStringWhereOperatoreSql("<=", 4, 0, ref valore));
        }

        [Fact]
        public void ParolaEOperatoreGrigliaSiCorrispondono()
        {
            // Each word must survive the round trip from word to FilterOperator and back
            // unchanged.
            foreach (string parola in new[] { "contiene", "finisce per", "=", ">", ">=", "<", "<=", "<>", "not like", "nullo", "non nullo", "non contiene", "inizia per" })
                Assert.Equal(parola, ClsOperatoreFiltro.GetOperatore(ClsOperatoreFiltro.GetOperatore(parola)));

            // A word it does not know maps to FilterOperator.None instead of failing.
            Assert.Equal(FilterOperator.None, ClsOperatoreFiltro.GetOperatore("sconosciuto"));
            Assert.Equal("LIKE", ClsOperatoreFiltro.GetOperatoreSql("contiene"));
            Assert.Equal("IS NULL", ClsOperatoreFiltro.GetOperatoreSql("nullo"));
        }

        [Fact]
        public void OperatoriDipendonoDalTipoDelCampo()
        {
            var testo = ClsOperatoreFiltro.Operatori("A");
            Assert.Equal("contiene", testo[TipoFiltro.AddWhereLike]);
            Assert.False(testo.ContainsKey(TipoFiltro.AddWhereBetween));

            // Dates offer an empty entry under NessunFiltro and the range word "da"; numbers ("N")
            // get the range but no NessunFiltro entry, and text gets no range at all.
            var data = ClsOperatoreFiltro.Operatori("D");
            Assert.Equal("", data[TipoFiltro.NessunFiltro]);
            Assert.Equal("da", data[TipoFiltro.AddWhereBetween]);

            Assert.False(ClsOperatoreFiltro.Operatori("N").ContainsKey(TipoFiltro.NessunFiltro));
            Assert.DoesNotContain("da", ClsOperatoreFiltro.OperatoriFiltro("A"));
            Assert.Contains("da", ClsOperatoreFiltro.OperatoriFiltro("N"));
        }

        [Fact]
        public void TipoDiColonnaDiventaTipoSql()
        {
            // Type names are matched after trimming and regardless of case; "xml" has no mapping
            // of its own and falls back to Variant.
            Assert.Equal(SqlDbType.DateTime, ClsFiltroGenerico.GetSqlDbType(" DateTime "));
            Assert.Equal(SqlDbType.NVarChar, ClsFiltroGenerico.GetSqlDbType("nvarchar"));
            Assert.Equal(SqlDbType.Int, ClsFiltroGenerico.GetSqlDbType("INT"));
            Assert.Equal(SqlDbType.Variant, ClsFiltroGenerico.GetSqlDbType("xml"));

            // Operator words get the same tolerance for padding and capitals; "<>" is not
            // accepted.
            Assert.True(ClsFiltroGenerico.checkopertoreFiltro(" Contiene "));
            Assert.True(ClsFiltroGenerico.checkopertoreFiltro("between"));
            Assert.False(ClsFiltroGenerico.checkopertoreFiltro("<>"));
        }
    }
}
