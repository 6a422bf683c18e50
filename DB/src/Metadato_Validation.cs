namespace DB
{
    /// <summary>
    /// Classe di validazione della classe Metadato.
    /// </summary>
    public class Metadato_Validation
    {
    }
}
