using System;
using System.Data.SqlClient;
using System.Collections.Generic;
namespace DB
{
	/// <summary>
	/// Summary description for XMLGest_Oggetti_Collection.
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
	///      XMLGest_Oggetti_Collection coll = new XMLGest_Oggetti_Collection();
	///      Response.Write(coll.Count);
	///    }
	///  }
	/// </example>
	[Serializable()]
	public class XMLGest_Oggetti_Collection : List<XMLGest_Oggetti>
	{
		int _totaleRighePerPaginazione;

		public XMLGest_Oggetti_Collection()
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


	} // END class XMLGest_Oggetti_Collection
} // END namespace DB
