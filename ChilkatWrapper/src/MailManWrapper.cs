/*
 * Sends mail over SMTP through a dynamically loaded MailMan class. Callers unlock it, set the
 * write-only connection properties, call SendEmail for each message and end with
 * CloseSmtpConnection. When the class reference is null, each member is skipped: methods return
 * false and assignments are dropped.
 */
using System;

namespace ChilkatWrapper
{
	public class MailManWrapper : ChilkatBaseWrapper
	{
		public MailManWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "MailMan");
		}

		/// <summary>
		/// Unlike the other wrappers, which read a constant from the base class, this one takes its
		/// unlock code from the caller.
		/// </summary>
		public Boolean UnlockComponent (string code)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = code;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
		}

		public string SmtpHost {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "SmtpHost", value);
				}
			}
		}

		public string SmtpUsername {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "SmtpUsername", value);
				}
			}
		}

		public string SmtpPassword {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "SmtpPassword", value);
				}
			}
		}

		public int SmtpPort {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "SmtpPort", value);
				}
			}
		}

		public bool StartTLS {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "StartTLS", value);
				}
			}
		}

		public bool SmtpSsl {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "SmtpSsl", value);
				}
			}
		}

		public bool AutoGenMessageId {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "AutoGenMessageId", value);
				}
			}
		}

		public bool SendEmail (EmailWrapper email)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				// The library receives the underlying object held by the email wrapper, not the
				// wrapper itself. Only this instance's reference is null-checked, so a null email,
				// or an email whose reference is null, throws here.
				param [0] = email._classDinamicInvoc.ClassObject;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SendEmail", param);
			}
			return false;
		}

		public bool CloseSmtpConnection ()
		{
			if (_classDinamicInvoc != null) {
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "CloseSmtpConnection", null);
			}
			return false;
		}
	}
}
