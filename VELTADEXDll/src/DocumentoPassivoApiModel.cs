/*
 * Holds one document record as plain settable properties, with no logic or validation; the System
 * import is needed only for the DateTime fields.
 */
using System;

namespace VELTADEX.Dll
{
    public class DocumentoPassivoApiModel
    {
        public int ID { get; set; }

        public string TipoFattura { get; set; }

        public string Nome { get; set; }

        public string Cognome { get; set; }

        public string Denominazione { get; set; }

        public string CodiceFiscale { get; set; }

        public string PartitaIva { get; set; }

        public string Numero { get; set; }

        /// <summary>
        /// Data and DataRicezione are non-nullable, so an unset value reads as DateTime.MinValue
        /// rather than null.
        /// </summary>
        public DateTime Data { get; set; }

        public DateTime DataRicezione { get; set; }

        public string EsitoCommittente { get; set; }

        public double Importo { get; set; }

        public string NomeFile { get; set; }

        public string StatoDocumento { get; set; }

        public string PathFile { get; set; }

        public bool IsInLotto { get; set; }

        public int Posizione { get; set; }

        public byte[] DocumentoFile { get; set; }
    }
}
