// Stand-in for Chilkat: EmailBundle, the messages fetched from a mailbox.
using System.Collections.Generic;

namespace Chilkat
{
	public class EmailBundle
	{
		internal readonly List<Email> Emails = new List<Email> ();

		public int MessageCount {
			get { return Emails.Count; }
		}

		public Email GetEmail (int index)
		{
			return Emails [index];
		}
	}
}
