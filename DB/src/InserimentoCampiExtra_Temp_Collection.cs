/*
 * List of InserimentoCampiExtra_Temp with one extra integer, which
 * InserimentoCampiExtra_Temp.GetByDataReader sets from the first row's totaleRigheQuery column;
 * otherwise it stays 0.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;


namespace DB
{
	[Serializable()]
    public class InserimentoCampiExtra_Temp_Collection : List<InserimentoCampiExtra_Temp>
    {
        
		private int _totaleRighePerPaginazione;
		public InserimentoCampiExtra_Temp_Collection():base() { }

		public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione;  }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
