using System;


namespace GestoreFramework {
    #region "ProgressivoData"

    /// <summary>
    /// Classe di utility che rappresenta un intervallo progressivi relativi ad un intervallo di date.
    /// </summary>
    public class ProgressivoData {

        public DateTime DataInizio { get; set; }
        public DateTime DataFine { get; set; }

    }

    #endregion
}
