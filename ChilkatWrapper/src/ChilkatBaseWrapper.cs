/*
 * Base for the Email, EmailBundle and Imap wrappers: it holds the Chilkat object they forward
 * calls to, the unlock keys and the assembly path. When DynaInvoke could not create the object,
 * _classDinamicInvoc is null, LastMethodSuccess answers false and LastErrorText falls back to
 * DynaInvoke.LastError, the message of the last failed load.
 */
using System;

namespace ChilkatWrapper
{
	public class ChilkatBaseWrapper : IDisposable
	{
		//Chiavi di sblocco delle librerie Chilkat
		public const string KeyChilkatDotNet4_Crypt2 = "<CHILKAT_CRYPT2_UNLOCK_KEY>";
		public const string KeyChilkatDotNet4_Ftp2 = "<CHILKAT_FTP2_UNLOCK_KEY>";
		public const string KeyChilkatDotNet4_SFtp = "<CHILKAT_SFTP_UNLOCK_KEY>";
		public const string KeyChilkatDotNet4_Imap = "<CHILKAT_IMAP_UNLOCK_KEY>";

		/// <summary>
		/// Static, so every wrapper shares one path and each path-taking constructor overwrites it.
		/// </summary>
		protected static string _pathAssemblyChilkat;

		protected internal DynaClassInfo _classDinamicInvoc;

		public String LastErrorText {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "LastErrorText");
				}
				return DynaInvoke.LastError;
			}
		}

		public Boolean LastMethodSuccess {
			get {
				if (_classDinamicInvoc != null) {
					return (Boolean)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "LastMethodSuccess");
				}
				return false;
			}
		}

		public void Dispose ()
		{
			if (_classDinamicInvoc != null) {
				IDisposable obj = _classDinamicInvoc.ClassObject as IDisposable;
				if (obj != null) {
					obj.Dispose ();
				}
			}
		}
	}
}
