/*
 * Checks how Tipo and ClsOperatoreFiltro turn field letters into operator types, defaults, SQL
 * types and SQL literals. GetFormatoParametroByOperatore writes values straight into SQL text, so
 * the tests pin quoting, escaping and the decimal separator. One test switches the thread culture
 * and puts the old one back whatever the outcome.
 */
using System;
using System.Data;
using System.Globalization;
using System.Threading;
using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// Le lettere dei tipi di campo (A, N, D, V): il tipo dell'operatore, i valori ammessi e il modo in cui un valore entra nel testo SQL.
    /// </summary>
    public class TipoTests
    {
        [Fact]
        public void LetteraDaIlTipoOperatore()
        {
            Assert.Equal(Tipo.TipoOperatore.TipoStringa, Tipo.GetTipoOperatoreByLettera("A"));
            Assert.Equal(Tipo.TipoOperatore.TipoIntero, Tipo.GetTipoOperatoreByLettera("N"));
            Assert.Equal(Tipo.TipoOperatore.TipoData, Tipo.GetTipoOperatoreByLettera("D"));
            Assert.Equal(Tipo.TipoOperatore.TipoVirgolaMobile, Tipo.GetTipoOperatoreByLettera("V"));
            // An unknown letter such as "X" falls back to the integer type instead of failing,
            // while IsTipoValido and GetTipoGenericByLettera below reject unknown letters.
            Assert.Equal(Tipo.TipoOperatore.TipoIntero, Tipo.GetTipoOperatoreByLettera("X"));

            Assert.True(Tipo.IsTipoValido("V"));
            Assert.False(Tipo.IsTipoValido("B"));
            Assert.Equal("Numerico", Tipo.GetTipoGenericByLettera("N").Descrizione);
            Assert.Null(Tipo.GetTipoGenericByLettera("Z"));
        }

        [Fact]
        public void ValoreDiDefaultValidatoPerTipo()
        {
            // The value is parsed according to the letter; an unknown letter such as "Q" fails
            // even with a numeric value.
            Assert.True(Tipo.ValidaDefaultTipo("N", "12"));
            Assert.False(Tipo.ValidaDefaultTipo("N", "dodici"));
            Assert.False(Tipo.ValidaDefaultTipo("D", "non una data"));
            Assert.True(Tipo.ValidaDefaultTipo("V", "0"));
            Assert.False(Tipo.ValidaDefaultTipo("Q", "1"));
            // The default length is returned as text, "100" for text fields.
            Assert.Equal("100", Tipo.GetLunghezzaDefaultByTipo(new Tipo("A", "")));
        }

        [Fact]
        public void ValoreEntraNelTestoSqlProtetto()
        {
            // A single quote inside the text is doubled so the literal stays closed.
            Assert.Equal("'l''oro'", new Tipo("A", "").GetFormatoParametroByOperatore("l'oro"));
            // The input comes from DateTime.ToString in the current culture, so the method must
            // parse that form; the output uses year-month-day order inside CONVERT.
            Assert.Equal("CONVERT(DATETIME, '2024-03-05')", new Tipo("D", "").GetFormatoParametroByOperatore(new DateTime(2024, 3, 5).ToString()));
            Assert.Equal("42", new Tipo("N", "").GetFormatoParametroByOperatore("42"));
            // Numeric input that does not parse is quoted as a string literal instead of being
            // placed bare in the SQL.
            Assert.Equal("'1; DROP TABLE x'", new Tipo("N", "").GetFormatoParametroByOperatore("1; DROP TABLE x"));
            // An underscore is wrapped in brackets so LIKE matches it literally rather than as any
            // single character.
            Assert.Equal("'[_]'", new Tipo("A", "").GetFormatoParametroByOperatore("_"));
        }

        [Fact]
        public void DecimaleConLaVirgolaEntraNelTestoSqlColPunto()
        {
            // CurrentCulture belongs to the thread and other tests may run on it, so the old
            // culture is saved here and restored in finally.
            CultureInfo precedente = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
            try
            {
                // Under it-IT "1,5" reads as one and a half, and the SQL text must carry it with a
                // dot.
                Assert.Equal("1.5", new Tipo("V", "").GetFormatoParametroByOperatore("1,5"));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = precedente;
            }
        }

        [Fact]
        public void ColonnaDiTabellaDaIlTipoBusinessFile()
        {
            Assert.Equal("A", ClsOperatoreFiltro.SQLBusinessFileType(new DataColumn("c", typeof(string))));
            Assert.Equal("N", ClsOperatoreFiltro.SQLBusinessFileType(new DataColumn("c", typeof(int))));
            Assert.Equal("D", ClsOperatoreFiltro.SQLBusinessFileType(new DataColumn("c", typeof(DateTime))));
            // decimal maps to "V", the floating-point letter, not to "N".
            Assert.Equal("V", ClsOperatoreFiltro.SQLBusinessFileType(new DataColumn("c", typeof(decimal))));
            // A nullable DateTime maps the same as its underlying type.
            Assert.Equal(SqlDbType.DateTime, ClsOperatoreFiltro.GetSqlType(typeof(DateTime?)));
            // System fields are typed from their name alone.
            Assert.Equal("D", Tipo.GetTipoCampoSistema("DataCreazione"));
            Assert.Equal("A", Tipo.GetTipoCampoSistema("NomeFileOriginale"));
        }

        [Fact]
        public void LOperatoreDellUltimaModificaETesto()
        {
            Assert.Equal("A", Tipo.GetTipoCampoSistema("OperatoreUltimaModifica"));
        }
    }
}
