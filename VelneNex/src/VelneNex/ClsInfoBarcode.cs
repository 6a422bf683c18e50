namespace VelneNex
{
    /// <summary>
    /// Classe con le informazioni del barcode da associare al documento
    /// </summary>
    class ClsInfoBarcode
    {
        /// <summary>
        /// Informazione del barcode
        /// </summary>
        public string Barcode { get; set; }

        /// <summary>
        /// Categoria da associare al documento
        /// </summary>
        public int CodCategoria { get; set; }

        /// <summary>
        /// Descrizione della Categoria da associare al documento
        /// </summary>
        public string DescrCategoria { get; set; }

        /// <summary>
        /// Mappatura da associare al documento
        /// </summary>
        public int CodMappatura { get; set; }
    }
}
