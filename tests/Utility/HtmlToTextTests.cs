using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// Il corpo HTML delle mail diventa testo: niente tag, script, stili e commenti; entita' decodificate; ogni paragrafo va a capo.
    /// </summary>
    public class HtmlToTextTests
    {
        [Fact]
        public void HtmlDiventaTesto()
        {
            string html = "<html><head><style>p { color: red; }</style><script>alert(1);</script></head>" +
                          "<body><!-- nota --><p>Fattura <b>n. 5</b></p><p>Totale &euro; 10 &amp; IVA</p>   </body></html>";

            Assert.Equal("\r\nFattura n. 5\r\nTotale € 10 & IVA", new HtmlToText().ConvertHtml(html));
        }
    }
}
