using System;
using System.Collections.Generic;
namespace GestoreFramework
{
    /// <summary>
    /// Collezione di testate fascicoli
    /// </summary>
    [Serializable()]
    public class TestaFascicolo_Collection : List<TestaFascicolo>  
    {
        #region Constructors
        public TestaFascicolo_Collection()
        {
        }
        #endregion

        #region variabili
        /// <summary>
        /// totaleelementi nel db per la paginazione
        /// </summary>
        private int _totaleRighePerPaginazione;
        #endregion

        #region proprietà
        /// <summary>
        /// totale elementi nel db per la paginazione
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }     
}
