/*
 * Drives a Chilkat Imap session through reflection. It covers unlocking the component, setting
 * connection options, connecting and logging in, choosing or creating mailboxes, searching and
 * fetching mail into an EmailBundleWrapper, moving messages, and reading capability and quota
 * data. IMAP requires a connection and a login before a mailbox can be selected, and
 * SearchFetchBundle works on the selected mailbox. As in the other wrappers, a failed assembly
 * load makes every call return false or "", or do nothing.
 */
using System;

namespace ChilkatWrapper
{
	public class ImapWrapper : ChilkatBaseWrapper
	{
		public ImapWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "Imap");
		}

		public Boolean UnlockComponent ()
		{
			// Uses the Imap key from ChilkatBaseWrapper; the overload lets a caller supply another
			// code.
			return UnlockComponent (ChilkatBaseWrapper.KeyChilkatDotNet4_Imap);
		}

		public Boolean UnlockComponent (string code)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = code;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
		}

		/// <summary>
		/// Write-only: there is no getter, and the value is dropped silently when no Chilkat object
		/// exists.
		/// </summary>
		public Boolean Ssl {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Ssl", value);
				}
			}
		}

		public Boolean StartTls {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "StartTls", value);
				}
			}
		}

		public Int32 Port {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Port", value);
				}
			}
		}

		public Boolean PeekMode {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "PeekMode", value);
				}
			}
		}

		public String SeparatorChar {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "SeparatorChar");
				}
				return "";
			}
		}

		public Boolean Connect (string domainName)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = domainName;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Connect", param);
			}
			return false;
		}

		public Boolean Login (string login, string password)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = login;
				param [1] = password;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Login", param);
			}
			return false;
		}

		public Boolean SelectMailbox (string mailbox)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = mailbox;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SelectMailbox", param);
			}
			return false;
		}

		public Boolean CreateMailbox (string mailbox)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = mailbox;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "CreateMailbox", param);
			}
			return false;
		}

		/// <summary>
		/// Cerca i messaggi della mailbox selezionata secondo i criteri IMAP e li scarica
		/// </summary>
		/// <param name="criteria">criteri di ricerca IMAP (es. SENTSINCE 01-Jan-2020)</param>
		/// <param name="bUid">true se il set dei messaggi trovati è di UID</param>
		/// <param name="bundle">i messaggi scaricati</param>
		/// <returns>true se la ricerca e lo scarico sono andati a buon fine</returns>
		public Boolean SearchFetchBundle (string criteria, bool bUid, ref EmailBundleWrapper bundle)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = criteria;
				param [1] = bUid;
				// Search's result is kept as a raw object and passed straight to FetchBundle, so
				// the message set never needs a wrapper of its own.
				object messageSet = DynaInvoke.InvokeMethod (_classDinamicInvoc, "Search", param);
				// A null set returns false here and leaves bundle as the caller passed it; the
				// same happens when FetchBundle returns null, so bundle is replaced only after
				// both calls return objects.
				if (messageSet == null) {
					return false;
				}
				param = new object[1];
				param [0] = messageSet;
				object res = DynaInvoke.InvokeMethod (_classDinamicInvoc, "FetchBundle", param);
				if (res == null) {
					return false;
				}
				bundle = new EmailBundleWrapper (new DynaClassInfo (res.GetType (), res));
				return true;
			}
			return false;
		}

		public Boolean MoveMessages (MessageSetWrapper messageSet, string copyToMailbox)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				// The reflected Chilkat method takes the Chilkat type, so the raw instance inside
				// messageSet is passed rather than the wrapper; messageSet must therefore hold a
				// created object.
				param [0] = messageSet._classDinamicInvoc.ClassObject;
				param [1] = copyToMailbox;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "MoveMessages", param);
			}
			return false;
		}

		public String Capability ()
		{
			if (_classDinamicInvoc != null) {
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Capability", null);
			}
			return "";
		}

		/// <summary>
		/// true se la risposta di Capability() indica che il server gestisce le quote (QUOTA)
		/// </summary>
		public Boolean HasCapability (string capabilityResponse)
		{
			// The capability name is fixed to "QUOTA"; capabilityResponse is the text returned by
			// Capability(), so that call comes first.
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = "QUOTA";
				param [1] = capabilityResponse;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "HasCapability", param);
			}
			return false;
		}

		public String GetQuota (string quotaRoot)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = quotaRoot;
				// quotaRoot is forwarded unchanged; "" comes back only when no object exists,
				// otherwise Chilkat's answer is returned.
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetQuota", param);
			}
			return "";
		}

		public Boolean Disconnect ()
		{
			if (_classDinamicInvoc != null) {
				// Null arguments select the parameterless Disconnect; false comes either from
				// Chilkat or from the missing object.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Disconnect", null);
			}
			return false;
		}
	}
}
