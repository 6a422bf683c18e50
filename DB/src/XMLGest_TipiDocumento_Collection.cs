using System;
using System.Data.SqlClient;
using System.Collections.Generic;
namespace DB
{
	/// <summary>
	/// Summary description for XMLGest_TipiDocumento_Collection.
	/// </summary>
	/// <example>
	/// 
	///  using System;
	///  using DB;
	///
	///  public class Example
	///  {
	///    public static void Main()
	///    {
	///      XMLGest_TipiDocumento_Collection coll = new XMLGest_TipiDocumento_Collection();
	///      Response.Write(coll.Count);
	///    }
	///  }
	/// </example>
	[Serializable()]
	public class XMLGest_TipiDocumento_Collection : List<XMLGest_TipiDocumento>
	{
		int _totaleRighePerPaginazione;

		public XMLGest_TipiDocumento_Collection()
		{
		}

		/// <summary>
		/// il campo mi restituisce il totale delle righe trovate in seguito all'ultima esecuzione della query
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}


	} // END class XMLGest_TipiDocumento_Collection
} // END namespace DB
