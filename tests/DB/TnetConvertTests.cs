/*
 * Checks that TnetConvert reads Italian-formatted dates and numbers into nullable or
 * zero-defaulted values, turns dates back into text, and throws a plain Exception with a fixed
 * Italian message on bad input. Every test runs under the it-IT culture, which the constructor
 * sets and Dispose restores. Day-first dates and comma decimals therefore depend on that pair
 * running around each test.
 */
using System;
using System.Globalization;
using System.Threading;
using Xunit;

namespace Tests.DB
{
    /// <summary>
    /// Conversioni di TnetConvert con cui le entita' passano date e numeri scritti all'italiana ai parametri SQL e li rimostrano.
    /// </summary>
    public class TnetConvertTests : IDisposable
    {
        /// <summary>
        /// Read during field initialization, which runs before the constructor body changes the
        /// culture, so it holds the thread's culture from before the test.
        /// </summary>
        private readonly CultureInfo culturaPrecedente = Thread.CurrentThread.CurrentCulture;

        public TnetConvertTests()
        {
            // xUnit creates a new instance for each test, so each test starts in it-IT and Dispose
            // undoes it afterwards.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
        }

        public void Dispose()
        {
            Thread.CurrentThread.CurrentCulture = culturaPrecedente;
        }

        [Fact]
        public void Data_italiana_letta_come_data()
        {
            // The day comes first, so "01/02/2021 10:30" must give the first of February with its
            // time kept.
            Assert.Equal(new DateTime(2020, 12, 31), TnetConvert.ToDatetimeOrNull("31/12/2020"));
            Assert.Equal(new DateTime(2021, 2, 1, 10, 30, 0), TnetConvert.ToDatetimeOrNull("01/02/2021 10:30"));
        }

        [Fact]
        public void Data_vuota_diventa_null()
        {
            Assert.Null(TnetConvert.ToDatetimeOrNull(null));
            Assert.Null(TnetConvert.ToDatetimeOrNull(""));
        }

        [Fact]
        public void Data_non_valida_e_rifiutata()
        {
            // A day that does not exist in its month must throw rather than roll over into the
            // next month.
            Exception ex = Assert.Throws<Exception>(() => TnetConvert.ToDatetimeOrNull("31/02/2020"));
            Assert.Equal("Verificare i campi Data / Ora", ex.Message);
        }

        [Fact]
        public void Data_mostrata_come_testo_e_riletta()
        {
            DateTime? data = new DateTime(2019, 3, 7);
            string testo = TnetConvert.ToDataString(data);

            Assert.Equal("07/03/2019", testo);
            // Round trip: the dd/MM/yyyy text that ToDataString produces must parse back to the
            // same value.
            Assert.Equal(data, TnetConvert.ToDatetimeOrNull(testo));
            Assert.Equal("", TnetConvert.ToDataString(null));
            // Input that is not a date gives empty text from ToDataString, not an exception.
            Assert.Equal("", TnetConvert.ToDataString("non una data"));
        }

        [Fact]
        public void Decimale_con_virgola_o_con_punto()
        {
            // The comma is the it-IT decimal separator, but "12.5" must also give 12.5 and not
            // 125, so a point is read as a separator too.
            Assert.Equal(1.25m, TnetConvert.ToDecimalOrZero("1,25"));
            Assert.Equal(12.5m, TnetConvert.ToDecimalOrZero("12.5"));
            Assert.Equal(12.5m, TnetConvert.ToDecimalOrNull("12.5"));
        }

        [Fact]
        public void Decimale_vuoto_e_zero_o_null()
        {
            Assert.Equal(0m, TnetConvert.ToDecimalOrZero(null));
            Assert.Equal(0m, TnetConvert.ToDecimalOrZero(""));
            Assert.Null(TnetConvert.ToDecimalOrNull(""));
        }

        [Fact]
        public void Decimale_in_notazione_esponenziale()
        {
            // A double in exponent form must still convert to exactly 0.00001.
            Assert.Equal(0.00001m, TnetConvert.ToDecimalOrZero(1E-05));
        }

        [Fact]
        public void Decimale_non_valido_e_rifiutato()
        {
            Exception ex = Assert.Throws<Exception>(() => TnetConvert.ToDecimalOrNull("abc"));
            Assert.Equal("Valore Decimale non valido", ex.Message);
        }

        [Fact]
        public void Interi_vuoti_e_non_validi()
        {
            Assert.Equal(42, TnetConvert.ToInt32OrZero("42"));
            Assert.Equal(0, TnetConvert.ToInt32OrZero(""));
            Assert.Null(TnetConvert.ToInt32OrNull(null));
            // "4,2" is not a whole number, so it must be rejected rather than cut to 4 or read as
            // 42.
            Exception ex = Assert.Throws<Exception>(() => TnetConvert.ToInt32OrZero("4,2"));
            Assert.Equal("Valore Numerico Intero non valido", ex.Message);
        }
    }
}
