/*
 * Pairs a workflow state code with its text description and provides the fixed set of three
 * states.
 */
using System.Collections.Generic;

namespace Utility
{
    public class StatoWorkFlow
    {
        public string StatoValue { get; set; }
        public string StatoDecodifica { get; set; }
        
        
        public StatoWorkFlow(string _StatoValue, string _StatoDecodifica)
        {
            this.StatoValue = _StatoValue;
            this.StatoDecodifica = _StatoDecodifica;
        }

        #region STATI DELL'INTERO WORKFLOW - (C)HIUSO - (A)PERTO - (R)ESPINTO
        /// <summary>
        /// Builds a new list on each call, in the order A, C, R, so callers can change it without
        /// affecting later calls.
        /// </summary>
        public static List<StatoWorkFlow> GetAllDecodificaStatoWF()
        {
            
            StatoWorkFlow A = new StatoWorkFlow("A", "Aperto");
            StatoWorkFlow C = new StatoWorkFlow("C", "Chiuso");
            StatoWorkFlow R = new StatoWorkFlow("R", "Respinto");
            return new List<StatoWorkFlow>() { A, C, R };
        }
        #endregion
    }
}
