/*
 * Wraps a Chilkat EmailBundle, either created from the assembly path or handed back by an Imap
 * fetch, and exposes its message count and each message as an EmailWrapper. Without an underlying
 * object it reports 0 messages and returns null emails.
 */
using System;

namespace ChilkatWrapper
{
	public class EmailBundleWrapper : ChilkatBaseWrapper
	{
		public EmailBundleWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "EmailBundle");
		}

		internal EmailBundleWrapper (DynaClassInfo classDinamicInvoc)
		{
			_classDinamicInvoc = classDinamicInvoc;
		}

		public Int32 MessageCount {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "MessageCount");
				}
				return 0;
			}
		}

		public EmailWrapper GetEmail (int index)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = index;
				object res = DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetEmail", param);
				if (res != null) {
					// The new wrapper is built from the runtime type of the returned object, so
					// the assembly is not looked up again.
					return new EmailWrapper (new DynaClassInfo (res.GetType (), res));
				}
			}
			return null;
		}
	}
}
