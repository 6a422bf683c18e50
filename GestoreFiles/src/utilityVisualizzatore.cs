// Written from its callers (GestoreFiles, IntegrazioneSdk, frm_Visualizzatore): the registration of the imaging library's
// licence before thumbnails and the viewer. No licence key is in the sources and none is made: the registration is refused,
// as the library would refuse it, and the callers take their own path for a failed registration.
namespace Utility
{
    public static class utilityVisualizzatore
    {
        public static bool RegistrazioneVintaSoft(ref string errore)
        {
            errore = "Licenza della libreria di visualizzazione non registrata.";
            return false;
        }
    }
}
