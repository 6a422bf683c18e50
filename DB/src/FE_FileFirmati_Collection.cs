/*
 * A serializable typed list holding the FE_FileFirmati objects that GetByDataReader returns.
 */
using System;
using System.Collections.Generic;

namespace DB
{
	[Serializable()]
	public class FE_FileFirmati_Collection : List<FE_FileFirmati>
	{
		public FE_FileFirmati_Collection():base()
		{
		}
	}
}
