using System;
using System.Collections.Generic;

namespace DB {

	/// <summary>
	/// Summary description for MultiFile_CategoriaTabBase_Collection
	/// </summary>
	[Serializable]
	public class MultiFile_CategoriaTabBase_Collection: List<MultiFile_CategoriaTabBase>
	{
		int _totaleRighePerPaginazione;
		public MultiFile_CategoriaTabBase_Collection()
		{			
		}
		
		/// <summary>
		/// Gets/Sets the total count of the rows matching the query corresponding to this collection without paging.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get{ return _totaleRighePerPaginazione;}
			set{ _totaleRighePerPaginazione = value;}
		}
		
	}
}
