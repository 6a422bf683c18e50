// Stand-in for Chilkat: Imap, reading a mailbox by IMAP, handed to MailKit.
using System;
using System.Linq;
using MailKit;
using MailKit.Net.Imap;
using MailKit.Security;

namespace Chilkat
{
	public class Imap : ChilkatObject, IDisposable
	{
		private readonly ImapClient _client = new ImapClient ();
		private IMailFolder _selected;

		public int Port { get; set; } = 143;
		public bool Ssl { get; set; }
		public bool StartTls { get; set; }

		// True: fetching leaves the messages' \Seen flag as it is.
		public bool PeekMode { get; set; }

		public string SeparatorChar {
			get {
				return _client.IsConnected && _client.PersonalNamespaces.Count > 0 ? _client.PersonalNamespaces [0].DirectorySeparator.ToString () : "/";
			}
		}

		public bool Connect (string domainName)
		{
			try {
				_client.Connect (domainName, Port, Ssl ? SecureSocketOptions.SslOnConnect : StartTls ? SecureSocketOptions.StartTls : SecureSocketOptions.None);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public bool Login (string login, string password)
		{
			try {
				_client.Authenticate (login, password);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public bool SelectMailbox (string mailbox)
		{
			try {
				IMailFolder folder = Folder (mailbox);
				folder.Open (FolderAccess.ReadWrite);
				_selected = folder;
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public bool CreateMailbox (string mailbox)
		{
			try {
				string separator = SeparatorChar;
				int last = mailbox.LastIndexOf (separator, StringComparison.Ordinal);
				IMailFolder parent = last < 0 ? _client.GetFolder (_client.PersonalNamespaces [0]) : Folder (mailbox.Substring (0, last));
				parent.Create (mailbox.Substring (last + 1), true);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		// criteria is an IMAP SEARCH string (e.g. SENTSINCE 01-Jan-2024); the set holds UIDs.
		public MessageSet Search (string criteria, bool bUid)
		{
			try {
				MessageSet set = new MessageSet ();
				// bUid is ignored and the set always holds UIDs, whereas Chilkat fills it with
				// sequence numbers when bUid is false.
				set.Ids.AddRange (((ImapFolder)_selected).Search (criteria).UniqueIds.Select (uid => uid.Id));
				Ok ();
				return set;
			} catch (Exception ex) {
				Fail (ex);
				return null;
			}
		}

		// Each fetched message carries its UID in the header ckx-imap-uid, as Chilkat writes it.
		public EmailBundle FetchBundle (MessageSet messageSet)
		{
			try {
				EmailBundle bundle = new EmailBundle ();
				foreach (uint id in messageSet.Ids) {
					UniqueId uid = new UniqueId (id);
					MimeKit.MimeMessage message = _selected.GetMessage (uid);
					message.Headers.Add ("ckx-imap-uid", id.ToString ());
					bundle.Emails.Add (new Email (message));
					if (!PeekMode)
						_selected.AddFlags (uid, MessageFlags.Seen, true);
				}
				Ok ();
				return bundle;
			} catch (Exception ex) {
				Fail (ex);
				return null;
			}
		}

		public bool MoveMessages (MessageSet messageSet, string copyToMailbox)
		{
			try {
				_selected.MoveTo (messageSet.Ids.Select (id => new UniqueId (id)).ToList (), Folder (copyToMailbox));
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public string Capability ()
		{
			Ok ();
			// The line is built from MailKit's capability flags rather than the server's raw
			// reply, which Chilkat returns, so only the capabilities MailKit knows are listed.
			return "* CAPABILITY " + _client.Capabilities.ToString ().Replace (",", "").ToUpperInvariant ();
		}

		public bool HasCapability (string name, string capabilityResponse)
		{
			return (" " + capabilityResponse + " ").ToUpperInvariant ().Contains (" " + name.ToUpperInvariant () + " ");
		}

		// Answers {"QUOTA":{"root":..,"used":..,"max":..}}, used and max in KB as the server gives them.
		public string GetQuota (string quotaRoot)
		{
			try {
				// The quota read is that of the selected folder, or of the inbox if none is
				// selected. quotaRoot only names the root when the server gives none, whereas
				// Chilkat asks the server for quotaRoot itself.
				FolderQuota quota = (_selected ?? _client.Inbox).GetQuota ();
				Ok ();
				return string.Format ("{{\"QUOTA\":{{\"root\":\"{0}\",\"used\":\"{1}\",\"max\":\"{2}\"}}}}",
					quota.QuotaRoot != null ? quota.QuotaRoot.FullName : quotaRoot, quota.CurrentStorageSize, quota.StorageLimit);
			} catch (Exception ex) {
				Fail (ex);
				return null;
			}
		}

		public bool Disconnect ()
		{
			try {
				if (_client.IsConnected)
					_client.Disconnect (true);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public void Dispose ()
		{
			_client.Dispose ();
		}

		private IMailFolder Folder (string mailbox)
		{
			return string.Equals (mailbox, "INBOX", StringComparison.OrdinalIgnoreCase) ? _client.Inbox : _client.GetFolder (mailbox);
		}
	}
}
