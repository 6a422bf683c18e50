/*
 * A List of entities that also carries TotaleRighePerPaginazione, which GetByDataReader sets from
 * the first row's totaleRigheQuery column and otherwise leaves at 0.
 */
using System;
using System.Data.SqlClient;

namespace DB
{
	[Serializable()]
	public class BUS_Link_CampiOggetto_CampiCategoria_Collection : System.Collections.Generic.List<BUS_Link_CampiOggetto_CampiCategoria>
	{
		public BUS_Link_CampiOggetto_CampiCategoria_Collection() : base()
		{
		}

		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}

	}
}
