// Stand-in for Chilkat: MessageSet, a set of IMAP message UIDs.
using System.Collections.Generic;

namespace Chilkat
{
	public class MessageSet
	{
		internal readonly List<uint> Ids = new List<uint> ();

		// Reads a set written as "1:3,7,9:10".
		public bool FromCompactString (string str)
		{
			Ids.Clear ();
			foreach (string range in (str ?? "").Split (new [] { ',' }, System.StringSplitOptions.RemoveEmptyEntries)) {
				string[] bounds = range.Split (':');
				uint first, last;
				if (!uint.TryParse (bounds [0].Trim (), out first) || !uint.TryParse (bounds [bounds.Length - 1].Trim (), out last))
					return false;
				for (uint id = first; id <= last; id++)
					Ids.Add (id);
			}
			return true;
		}
	}
}
