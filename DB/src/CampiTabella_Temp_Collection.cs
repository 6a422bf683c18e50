/*
 * Keeps CampiTabella_Temp rows as a serializable list with a separately stored row total; nothing
 * here updates that total, so it can differ from Count.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    #region CampiTabella_Temp_Collection

	[Serializable]
	public class CampiTabella_Temp_Collection : System.Collections.Generic.List<CampiTabella_Temp>
	{
        private int _totaleRighePerPaginazione;
		public CampiTabella_Temp_Collection() : base()
		{
		}
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

	}
    #endregion
}
