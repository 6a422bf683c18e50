using System;
using System.IO;
using GestoreFramework;
using GestoreMessaggi;

namespace Tests.GestoreFiles
{
    /// <summary>
    /// Una cartella temporanea per i file del test, con la sicurezza disattivata (i file si trattano con l'utente corrente)
    /// e gli errori raccolti in lista invece che mostrati a video.
    /// </summary>
    public abstract class CartellaDiProva : IDisposable
    {
        protected readonly string cartella = Path.Combine(Path.GetTempPath(), "GestoreFiles_" + Guid.NewGuid().ToString("N"));

        protected CartellaDiProva()
        {
            ClsFramework.SicurezzaAbilitata = false;
            ClsGestioneMessaggi.SetMessaggiArray(true);
            Directory.CreateDirectory(cartella);
        }

        public void Dispose()
        {
            Directory.Delete(cartella, true);
            ClsGestioneMessaggi.GettMessaggiArray(true);
        }
    }
}
