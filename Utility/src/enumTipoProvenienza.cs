/*
 * Lists origin kinds, where many members are aliases sharing one value: conNone and clsNessuna are
 * 0, the Manuale pair is 1, the automatic-archive trio is 2 and the five barcode names are 3.
 */
namespace Utility
{
    public enum enumTipoProvenienza
    {
        conNone = 0, clsNessuna = conNone,
        Manuale, eArchivioManuale = Manuale,
        eArchivioAutomatico, DaArchiviazioneAutomatica = eArchivioAutomatico, ARCHIVIAZIONE_AUTOMATICA = eArchivioAutomatico,
        eArchivioConBarcode, DaArchiviazioneBarcode = eArchivioConBarcode, Barcode = eArchivioConBarcode, BARCODE = eArchivioConBarcode, BarcodeGenerico = eArchivioConBarcode,
        eAssociazioneDifferita, DaAssociazioneDifferita = eAssociazioneDifferita,
        FascicolazioneAutomatica, FASCICOLAZIONE = FascicolazioneAutomatica,
        /// <summary>
        /// Values continue by one from the previous member: IndicizzazioneAutomatica is 6 and
        /// geDravirio is 22. Inserting a member therefore shifts every later value.
        /// </summary>
        IndicizzazioneAutomatica, SDK, ProvenienzaFilesSDK, APPLICAZIONE, Soap, Link, DOCER, Web_Services_FE, Conservazione_StorageExt,
        FILE_SYSTEM, PrimaNota, AnagraficaClienteFornitori, DocMag, Business, INTEGRAZIONE, CONSLOLLE, geDravirio
    }
}
