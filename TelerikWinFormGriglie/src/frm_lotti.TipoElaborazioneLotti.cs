/*
 * Adds to the lot form a private enumeration of two lot-processing kinds, numbered 1 and 2.
 */
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFiles;
using Telerik.WinControls.Data;
using GestoreMessaggi;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {
        private enum enumTipoElaborazioneLotti : int { INVIO = 1, AGGIORNAMENTO = 2 }
    }
}
