// Stand-in for Chilkat: Email, a mail message, handed to MimeKit.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using MimeKit;

namespace Chilkat
{
	public class Email : ChilkatObject
	{
		internal MimeMessage Message;
		private BodyBuilder _builder;

		public Email ()
		{
			Message = new MimeMessage ();
		}

		internal Email (MimeMessage message)
		{
			Message = message;
		}

		public string From {
			get { return Message.From.Count > 0 ? Message.From [0].ToString () : ""; }
			set {
				Message.From.Clear ();
				Message.From.Add (InternetAddress.Parse (value));
			}
		}

		public string FromAddress {
			get {
				MailboxAddress from = Message.From.Mailboxes.FirstOrDefault ();
				return from != null ? from.Address : "";
			}
		}

		public string Subject {
			get { return Message.Subject ?? ""; }
			set { Message.Subject = value; }
		}

		public string Body {
			// When the message has both a plain-text and an HTML body, this gives the text,
			// whereas Chilkat's Body gives the HTML body.
			get { return Message.TextBody ?? Message.HtmlBody ?? ""; }
			set {
				Builder.TextBody = value;
				Message.Body = _builder.ToMessageBody ();
			}
		}

		public DateTime LocalDate {
			get { return Message.Date.LocalDateTime; }
		}

		public int NumTo {
			get { return Message.To.Mailboxes.Count (); }
		}

		public string GetTo (int index)
		{
			return Message.To.Mailboxes.ElementAt (index).ToString ();
		}

		public bool AddTo (string friendlyName, string emailAddress)
		{
			Message.To.Add (new MailboxAddress (friendlyName, emailAddress));
			return Ok ();
		}

		// Adds the header field, or replaces it where the message has it already.
		public void AddHeaderField (string fieldName, string fieldValue)
		{
			Message.Headers [fieldName] = fieldValue;
		}

		public string GetHeaderField (string fieldName)
		{
			return Message.Headers [fieldName] ?? "";
		}

		public string AddFileAttachment (string path)
		{
			MimeEntity part = Builder.Attachments.Add (path);
			Message.Body = _builder.ToMessageBody ();
			return part.ContentType.MimeType;
		}

		public int NumAttachments {
			get { return Attachments.Count; }
		}

		public string GetAttachmentFilename (int index)
		{
			return Attachments [index].FileName;
		}

		public bool SetAttachmentFilename (int index, string filename)
		{
			Attachments [index].FileName = filename;
			return Ok ();
		}

		public bool SaveAttachedFile (int index, string dirPath)
		{
			try {
				MimePart part = Attachments [index];
				using (FileStream stream = File.Create (Path.Combine (dirPath, part.FileName)))
					part.Content.DecodeTo (stream);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public int NumAttachedMessages {
			get { return AttachedMessages.Count; }
		}

		public Email GetAttachedMessage (int index)
		{
			return new Email (AttachedMessages [index].Message);
		}

		public string GetMime ()
		{
			using (MemoryStream stream = new MemoryStream ()) {
				Message.WriteTo (stream);
				return Encoding.UTF8.GetString (stream.ToArray ());
			}
		}

		public bool SaveEml (string emlFilePath)
		{
			try {
				Message.WriteTo (emlFilePath);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public bool LoadEml (string emlFilePath)
		{
			try {
				Message = MimeMessage.Load (emlFilePath);
				_builder = null;
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		private BodyBuilder Builder {
			get { return _builder ?? (_builder = new BodyBuilder ()); }
		}

		// As in Chilkat: the parts that carry a file name, except attached messages and the S/MIME signature.
		private List<MimePart> Attachments {
			get {
				return Message.BodyParts.OfType<MimePart> ()
					.Where (p => p.FileName != null
						&& !p.ContentType.IsMimeType ("application", "pkcs7-signature")
						&& !p.ContentType.IsMimeType ("application", "x-pkcs7-signature"))
					.ToList ();
			}
		}

		private List<MessagePart> AttachedMessages {
			get { return Message.BodyParts.OfType<MessagePart> ().ToList (); }
		}
	}
}
