using System;
using System.Collections.Generic;

 
namespace DB
{
    /// <summary>
    /// Collezione di oggetti di tipo [cract]
    /// Creato il 04/03/2016
    /// </summary>
    [Serializable]
    public class cract_Collection : List<cract>
    {
        private int _totaleRighePerPaginazione;

        public cract_Collection()
		{
		}

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }


	}
}
