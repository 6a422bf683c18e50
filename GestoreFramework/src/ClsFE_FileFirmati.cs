/*
 * Holds, as a list, the signed-file records of one document identified by category and document
 * id. The ids are fixed at construction. BF_FillColl_From passes them to the supplied reader and
 * replaces the list contents with its result, and read errors are reported through the message
 * manager instead of being thrown.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// I file firmati (FE_FileFirmati) di un documento, letti per categoria e documento.
    /// </summary>
    public class ClsFE_FileFirmati : List<DB.FE_FileFirmati>
    {
        const string NomeClasse = "ClsFE_FileFirmati";

        /// <summary>
        /// Either id may be null; it is handed to the reader as it is.
        /// </summary>
        private Nullable<int> _idCategoria;
        private Nullable<int> _idDocumento;

        public ClsFE_FileFirmati(Nullable<int> idCategoria, Nullable<int> idDocumento) : base()
        {
            _idCategoria = idCategoria;
            _idDocumento = idDocumento;
        }

        public void BF_FillColl_From(Func<Nullable<int>, Nullable<int>, DB.FE_FileFirmati_Collection> lettura)
        {
            string NomeMetodo = "BF_FillColl_From";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Clearing first keeps a repeated fill from duplicating rows. It also means a
                // reader that throws or returns null leaves the list empty.
                Clear();
                AddRange(lettura(_idCategoria, _idDocumento));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.EccezioneNonGestita);
            }
        }
    }
}
