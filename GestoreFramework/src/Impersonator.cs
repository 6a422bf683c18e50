// Impersonator: on Windows the file operations on the archive run as the configured archive user.
// Under Mono there is no Windows logon/impersonation: this class keeps the code path and runs the body as the current user.
using System;

namespace GestoreFramework
{
    /// <summary>
    /// Su quale lato di una copia/spostamento serve l'utente dell'archivio.
    /// </summary>
    public enum TipoImpersonator
    {
        Nessuno,
        SoloSorgente,
        SoloDestinazione,
        SorgenteDestinazione,
        NESSUNO = Nessuno,
        none = Nessuno,
        TipoImpersonator_NoImpersonator = Nessuno,
        Locale = Nessuno,
        LOCALE = Nessuno,
        Remoto_Locale = SoloSorgente,
        Locale_Remoto = SoloDestinazione,
        VEDI,
        SYSTEM,
        ADMIN,
        LOGGED_USER,
        GestoreFiles,
        SistemaUtentiTest,
        ServiceImpronta,
        IMPERSONATOR_TIF_2,
        IMPERSONATOR_TIF_3,
        Conservazione,
        Application,
        AGGIUNGI_ELIMINA,
        SimpleUser,
        Readonly,
        PdaSincro,
        NtService,
        NativoProgramma,
        NTS_UTENZA_SISTEMA,
        ImpGestFile,
        BranotorImpMove,
        BranotorImpCopyOut,
        BFTicket,
        ApplicativoSenzaImpersonator,
        Applicativo
    }

    /// <summary>
    /// Esegue il blocco con l'utente dell'archivio; qui (Mono) il blocco gira con l'utente corrente.
    /// </summary>
    public class Impersonator : IDisposable
    {
        private bool _bUtenteValido;

        public Impersonator()
        {
            _bUtenteValido = true;
        }

        /// <summary>
        /// True se l'utente con cui eseguire le operazioni è valido.
        /// </summary>
        public bool bUtenteValido
        {
            get { return _bUtenteValido; }
        }

        public void Dispose()
        {
            _bUtenteValido = false;
        }
    }
}
