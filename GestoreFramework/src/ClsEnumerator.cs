/*
 * Declares the enumerations shared across the framework. They are plain integer-backed types with
 * no behaviour of their own. Every member has an explicit number, so reordering or inserting
 * members leaves existing values unchanged.
 */
namespace GestoreFramework
{
    public enum TipoRicevuta
    {
        RicevutaVersamento = 0,
        RicevutaArchiviazione = 1,
    }

    public enum TipoOperazioneConservazione
    {
        PDV_RichiestaVersamento = 0,
        PDV_FileNonFirmatiInLotto = 1,
        PDV_NonVersato = 2,
        PDV_CreataPath = 3,
        PDA_RichiestaCreazione = 4,
        PDA_NonCreato = 5,
        PDD_NonCreato = 6,
        PDD_RichiestaCreazione = 7,
        ErroreProcedura = 8,
        CONTROLLO_INTEGRITA_Richiesta = 9,
        CONTROLLO_INTEGRITA_Non_Effettuato = 10,
    }

    public enum FE_TabellaDecodifica
    {
        FE_TipoDocumento = 0,
        FE_RegimeFiscale = 1,
        /// <summary>
        /// FE_TipiDocumento and Regime_Fiscale are aliases sharing 0 and 1 with the members above.
        /// Enum.ToString on those values may therefore return either name, so compare by value.
        /// </summary>
        FE_TipiDocumento = FE_TipoDocumento,
        Regime_Fiscale = FE_RegimeFiscale
    }

    public enum RisultatoOperazione
    {
        Richiesta = 0,
        Effettuato = 1,
        NonEffettuato = 2,
    }

    public enum StatoPacchettoVersato
    {
        PacchettoInlavorazione = 0,
        PacchettoVersato = 1,
        PacchettoArchiviato = 2,
        /// <summary>
        /// None is 3, not 0, so a default-initialised field of this type reads as
        /// PacchettoInlavorazione rather than None.
        /// </summary>
        None = 3,
        WaitClose = 4,
    }

    public enum TipoPacchetto
    {
        PacchettoVersamento = 0,
        PacchettoArchiviazione = 1,
        PacchettoDistribuzione = 2,
    }

    public enum TipoSoggettoEmittente
    {
        CP = 0,
        TS = 1,
    }
    public enum statoAttivita
    {
        A = 0,
        C = 1,
        R = 2,
    }
    public enum enumProtServerSmtp
    {
        SSL = 0,
        START_TLS = 1,
    }
}
