using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Colonna di selezione delle righe (intestazione "All")
    /// </summary>
    public class CustomCheckBoxColumn : GridViewCheckBoxColumn
    {
    }
}
