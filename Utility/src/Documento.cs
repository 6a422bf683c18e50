/*
 * Document records keyed by category id and document id. The base class holds the two ids and two
 * file names. The subclasses add fields for two further uses and inherit those ids.
 */
using System;

namespace Utility
{
    public class Documento
    {
        public int idDocumento { get; set; }
        public int idCategoria { get; set; }
        public string nomeFile { get; set; }
        public string nomeFileFirmato { get; set; }

        public Documento()
        {
        }

        /// <summary>
        /// Leaves both file names null, for callers that only need to identify the document.
        /// </summary>
        public Documento(int _idCategoria, int _idDocumento)
        {
            this.idDocumento = _idDocumento;
            this.idCategoria = _idCategoria;
        }

        public Documento(int _idCategoria, int _idDocumento, string _nomeFile, string _nomeFileFirmato)
        {
            this.idDocumento = _idDocumento;
            this.idCategoria = _idCategoria;
            this.nomeFile = _nomeFile;
            this.nomeFileFirmato = _nomeFileFirmato;
        }
    }

    public class DocumentoFE : Documento
    {
        public string codiceDittaInformatica { get; set; }

        public string NomeFileOriginario { get; set; }

        public int IdRecord { get; set; }

        /// <summary>
        /// Implicitly runs the parameterless base constructor, then sets the inherited ids
        /// directly; nomeFile and nomeFileFirmato remain null.
        /// </summary>
        public DocumentoFE(int _idCategoria, int _idDocumento, string _codiceDittaInformatica, string _NomeFileOriginario, int _IdRecord)
        {
            this.idDocumento = _idDocumento;
            this.idCategoria = _idCategoria;
            this.codiceDittaInformatica = _codiceDittaInformatica;

            this.NomeFileOriginario = _NomeFileOriginario;
            this.IdRecord = _IdRecord;
        }
    }

    /// <summary>
    /// Has only the implicit parameterless constructor, so its values are set through properties
    /// after construction.
    /// </summary>
    public class DocumentoConservazione : Documento
    {
        public int IdLotto { get; set; }

        public String CodiceDitta { get; set; }

        public String ImprontaHash { get; set; }
    }
}
