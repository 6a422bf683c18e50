namespace DB
{
    /// <summary>
    /// Classe di validazione della classe Recent.
    /// </summary>
    public class Recent_Validation
    {
    }
}
