/*
 * Two enums with explicit integer values: TipoFiltro picks a kind of where-condition, and
 * NomeColonna names columns by a fixed code.
 */
namespace Utility
{
    public enum TipoFiltro
    {
        AddWhereUguale = 0,
        AddWhereBetween = 1,
        AddWhereDiverso = 2,
        AddWhereIn = 3,
        AddWhereLike = 4,
        AddWhereMaggiore = 5,
        AddWhereMaggioreUguale = 6,
        AddWhereMinoreUguale = 7,
        AddWhereMinore = 8,
        /// <summary>
        /// Members run 0 to 9 without gaps, so casting an int outside that range gives an unnamed
        /// value.
        /// </summary>
        NessunFiltro = 9
    }
    
    public enum NomeColonna
    {
        /// <summary>
        /// Codes run 0 to 24 without gaps, and renumbering changes which member a cast int maps to.
        /// </summary>
        ID_Record = 0,
        CodiceCategoria = 1,
        ChiaveRecordCategoria = 2,
        CodiceDitta = 3,
        CodiceDittaImprontaInformatica = 4,
        StatoCodice = 5,
        StatoSDI = 6,
        StatoPA = 7,
        NomeFileOriginale = 8,
        IdSdi = 9,
        DataInvioSdi = 10,
        DataPresaInCaricoPA = 11,
        U_MsgIdPec = 12,
        DataGenerazioneXML = 13,
        Note = 14,
        DocData = 15,
        DocNum = 16,
        DocTipo = 17,
        DocCliente = 18,
        DocClienteRagioneSociale = 19,
        DocSerie = 20,
        LoginModStatoManuale = 21,
        TipoArchiviazione = 22,
        IdProvider = 23,
        NomeFileInvioProvider = 24



    }

}
