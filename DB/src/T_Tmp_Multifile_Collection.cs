/*
 * A list of T_Tmp_Multifile objects that also carries TotaleRighePerPaginazione.
 * T_Tmp_Multifile.GetByDataReader fills it from the first row's totaleRigheQuery column when that
 * column exists; otherwise it stays 0.
 */
using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB {
/// <summary>
///		[Description: Collection di T_Tmp_Multifile]
/// </summary>
	[Serializable()]
	public class T_Tmp_Multifile_Collection : List<T_Tmp_Multifile>
	{
        #region Private Fields

        private Int32 _totaleRighePerPaginazione;

        #endregion
        public T_Tmp_Multifile_Collection():base()
		{
		}

        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
