/*
 * List of FormatiFogli with one extra integer. FormatiFogli.GetByDataReader fills it from the
 * first row's totaleRigheQuery column; otherwise it stays 0.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;


namespace DB
{
	[Serializable()]
    public class FormatiFogli_Collection : List<FormatiFogli>
    {
        
		private int _totaleRighePerPaginazione;
		public FormatiFogli_Collection():base() { }

		public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione;  }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
