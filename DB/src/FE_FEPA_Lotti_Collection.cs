using System;
using Utility;
using System.Collections.Generic;
namespace DB {
    /// <summary>
    ///Gestisce un insieme della classe di entità FE_FEPA_Lotti.
    ///</summary>
    [Serializable]
    public class FE_FEPA_Lotti_Collection :  List<FE_FEPA_Lotti> {
         private int _totaleRighePerPaginazione = 0;
        
        
        #region Constructors
        /// <summary>
        /// Crea una istanza vuota di <see cref="FE_FEPA_Lotti_Collection"></see> 
        /// </summary>
        public FE_FEPA_Lotti_Collection() { }
        #endregion

        /// <summary>
        /// totale delle righe senza considerare una eventuale paginazione
        /// L'imposizione di un limite sul numero di righe per la paginazione fa perdere traccia del reale numero di righe
        /// che la query includerebbe
        /// </summary>
        public int TotaleRighePerPaginazione { 
            get
            {
                return _totaleRighePerPaginazione;
            }

            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
