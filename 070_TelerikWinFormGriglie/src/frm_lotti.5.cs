using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFiles;
using SelmeNix;
using Telerik.WinControls.Data;
using GestoreMessaggi;
using Telerik.WinControls;
using GestoreBF;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {
        private enum enumTipoElaborazioneLotti : int { INVIO = 1, AGGIORNAMENTO = 2 }
    }
}
