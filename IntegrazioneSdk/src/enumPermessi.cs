/*
 * Permission codes backed by int, numbered 0 to 4; zero is the default.
 */
using Telerik.WinControls.Data;

namespace IntegrazioneSdk
{
    public enum enumPermessi : int
    {
        NESSUN_PERMESSO = 0,
        LETTURA = 1,
        LETTURA_COPIA_FILE = 2,
        SCRITTURA_LETTURA = 3,
        LETTURA_DOC = 4
    }
}
