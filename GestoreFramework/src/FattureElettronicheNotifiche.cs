/*
 * Data holders for the notifications of one document. FattureElettronicheNotifiche pairs a
 * category id and a document id with a list of details, and each detail carries the arrival date,
 * type, identifier, message id and file name as strings.
 */
using System.Collections.Generic;

namespace GestoreFramework
{
    /// <summary>
    /// Serializzazione notifiche
    /// </summary>
    public class FattureElettronicheNotificheDettaglio
    {
        /// <summary>
        /// Held as a string, not a DateTime, so any text is stored as given, with no parsing or
        /// format check.
        /// </summary>
        public string DataArrivo { get; set; }
        public string TipoNotifica { get; set; }
        public string IdentificativoNotifica { get; set; }
        public string MessaggioId { get; set; }
        public string NomeFile { get; set; }
        /// <summary>
        /// Costruttore notifiche
        /// </summary>
        /// <param name="_DataArrivo"></param>
        /// <param name="_TipoNotifica"></param>
        /// <param name="_IdentificativoNotifica"></param>
        /// <param name="_MessaggioId"></param>
        /// <param name="_NomeFile"></param>
        public FattureElettronicheNotificheDettaglio(string _DataArrivo, string _TipoNotifica, string _IdentificativoNotifica, string _MessaggioId, string _NomeFile)
        {
            // Stores each argument unchanged, nulls included.
            DataArrivo = _DataArrivo;
            TipoNotifica = _TipoNotifica;
            IdentificativoNotifica = _IdentificativoNotifica;
            MessaggioId = _MessaggioId;
            NomeFile = _NomeFile;
        }

    }

    /// <summary>
    /// Serializzazione notifiche
    /// </summary>
    public class FattureElettronicheNotifiche
    {
        public int idCategoria { get; set; }
        public int idDocumento { get; set; }
        /// <summary>
        /// Null on a new instance until a list is assigned, so a list must be set before anything
        /// is added to it.
        /// </summary>
        public List<FattureElettronicheNotificheDettaglio> Notifiche { get; set; }

    }
}
