// Stand-in for Chilkat: MailMan, sending mail by SMTP, handed to MailKit.
using System;
using MailKit.Net.Smtp;
using MailKit.Security;
using MimeKit.Utils;

namespace Chilkat
{
	public class MailMan : ChilkatObject, IDisposable
	{
		private SmtpClient _smtp;

		public string SmtpHost { get; set; } = "";
		public string SmtpUsername { get; set; } = "";
		public string SmtpPassword { get; set; } = "";
		public int SmtpPort { get; set; } = 25;
		public bool StartTLS { get; set; }
		public bool SmtpSsl { get; set; }
		public bool AutoGenMessageId { get; set; } = true;

		// Opens the SMTP connection if none is open and leaves it open for the next mail, as Chilkat does.
		public bool SendEmail (Email email)
		{
			try {
				if (_smtp == null || !_smtp.IsConnected) {
					CloseSmtpConnection ();
					_smtp = new SmtpClient ();
					_smtp.Connect (SmtpHost, SmtpPort, SmtpSsl ? SecureSocketOptions.SslOnConnect : StartTLS ? SecureSocketOptions.StartTls : SecureSocketOptions.None);
					if (!string.IsNullOrEmpty (SmtpUsername) && _smtp.Capabilities.HasFlag (SmtpCapabilities.Authentication))
						_smtp.Authenticate (SmtpUsername, SmtpPassword);
				}
				if (AutoGenMessageId)
					email.Message.MessageId = MimeUtils.GenerateMessageId ();
				_smtp.Send (email.Message);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public bool CloseSmtpConnection ()
		{
			try {
				if (_smtp != null) {
					if (_smtp.IsConnected)
						_smtp.Disconnect (true);
					_smtp.Dispose ();
					_smtp = null;
				}
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public void Dispose ()
		{
			CloseSmtpConnection ();
		}
	}
}
