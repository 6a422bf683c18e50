namespace VELTADEX.Gui
{
    /// <summary>
    /// Tipo dell'avviso mostrato dall'icona (Tag del NotifyIcon): cosa fare al clic sul fumetto
    /// </summary>
    public enum EnumTipoNotifica
    {
        NONE,
        LOCAL,
        ONLINE,
        ONLINE_COMP
    }
}
