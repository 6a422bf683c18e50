using Utility;
using Xunit;

namespace Tests.Utility
{
    /// <summary>
    /// La descrizione di un codice di messaggio: il nome del codice seguito dagli argomenti; i codici usati per numero (es. 1116) valgono quel numero.
    /// </summary>
    public class ErroriTests
    {
        [Fact]
        public void DescrizioneConArgomentiENumeri()
        {
            Assert.Equal("ERRORES1117: connessione rifiutata", clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORES1117, "connessione rifiutata"));
            Assert.Equal("DittaNonMappata: AZ1, 001", clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DittaNonMappata, new string[] { "AZ1", "001" }));
            Assert.Equal("ERRORES1116", clsErrori.GetErrorDescription((clsErrori.enumTipoErrore)1116));
            Assert.Equal("Messaggio230", clsErrori.GetErrorDescription((clsErrori.enumTipoErrore)230));
            Assert.Equal("1658: C:\\x.xml", clsErrori.GetErrorDescription((clsErrori.enumTipoErrore)1658, "C:\\x.xml"));
        }
    }
}
