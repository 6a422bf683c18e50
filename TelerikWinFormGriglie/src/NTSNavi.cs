using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Pulsante di navigazione tra le attività di un flusso: porta il codice dell'attività
    /// </summary>
    public class NTSNavi : RadButton
    {
        public int codice { get; set; }
    }
}
