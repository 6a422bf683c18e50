/// <summary>
/// Opzioni di riscontro per l'archiviazione.
/// </summary>
[System.SerializableAttribute()]
[System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
public enum opzioniArchSeFilePresente
{
    /// <summary>
    /// Indica di non effettuare l'archiviazione dei file con nome uguale ai vecchi file.
    /// </summary>
    NON_ARCHIVIARE = 0,

    /// <summary>
    /// Indica di archiviare i file duplicati, sostituendoli a quelli vecchi.
    /// </summary>
    SOSTITUISCI_SE_PRESENTE = 1,

    /// <summary>
    /// Indica di archiviare i file duplicati aggiungendoli alla fine di ogni file già presente.
    /// </summary>
    AGGIUNGI_FILE = 2,
}
