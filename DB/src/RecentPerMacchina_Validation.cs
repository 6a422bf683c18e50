namespace DB
{
    /// <summary>
    /// Classe di validazione della classe RecentPerMacchina.
    /// </summary>
    public class RecentPerMacchina_Validation
    {
    }
}
