namespace VELTADEX.Properties
{
    /// <summary>
    /// Risorse dei pannelli BF Live e FE Gateway. L'immagine originale (.resx) non c'e': l'icona e' quella di sistema delle applicazioni.
    /// </summary>
    internal class Resources
    {
        internal static System.Drawing.Icon BusinessFile_128x128
        {
            get { return System.Drawing.SystemIcons.Application; }
        }
    }
}
