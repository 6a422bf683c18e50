/*
 * Forwards the reading and building of a single email to a Chilkat Email object through
 * reflection: headers, recipients, attachments, nested messages and .eml files. Each member checks
 * for the underlying object first. When loading failed, it returns a neutral value ("", false, 0,
 * DateTime.MinValue or null) without touching Chilkat. Instances come either from the path
 * constructor, which loads the assembly, or from the internal one, which wraps an Email returned
 * by a bundle or by GetAttachedMessage. Exceptions thrown by reflection or by Chilkat are not
 * caught here and reach the caller.
 */
using System;

namespace ChilkatWrapper
{
	public class EmailWrapper : ChilkatBaseWrapper
	{
		public EmailWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "Email");
		}

		/// <summary>
		/// Leaves the shared assembly path untouched; the object already exists, so only its
		/// reflected type and instance are kept.
		/// </summary>
		internal EmailWrapper (DynaClassInfo classDinamicInvoc)
		{
			_classDinamicInvoc = classDinamicInvoc;
		}

		public String From {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "From");
				}
				return "";
			}
			// Setters do nothing when no object exists, so a value set and then read back gives
			// "".
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "From", value);
				}
			}
		}

		public String FromAddress {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "FromAddress");
				}
				return "";
			}
		}

		public String Subject {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "Subject");
				}
				return "";
			}
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Subject", value);
				}
			}
		}

		public String Body {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "Body");
				}
				return "";
			}
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Body", value);
				}
			}
		}

		public DateTime LocalDate {
			get {
				if (_classDinamicInvoc != null) {
					return (DateTime)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "LocalDate");
				}
				return DateTime.MinValue;
			}
		}

		public Int32 NumTo {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "NumTo");
				}
				return 0;
			}
		}

		public Int32 NumAttachments {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "NumAttachments");
				}
				// With no object the count is 0, so a loop from 0 to NumAttachments - 1 runs zero
				// times.
				return 0;
			}
		}

		public Int32 NumAttachedMessages {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "NumAttachedMessages");
				}
				return 0;
			}
		}

		/// <summary>
		/// Valore del campo Message-ID dell'intestazione
		/// </summary>
		public String GetHeaderFieldMessageID {
			get {
				// Gives the same result as GetHeaderField("Message-ID"), including "" when there
				// is no object.
				return GetHeaderField ("Message-ID");
			}
		}

		public Boolean AddTo (string friendlyName, string emailAddress)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = friendlyName;
				param [1] = emailAddress;
				// Arguments are boxed into an object array in the order of the Chilkat method's
				// parameters, and the cast unboxes the bool that the reflected call returns.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "AddTo", param);
			}
			return false;
		}

		public String GetTo (int index)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = index;
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetTo", param);
			}
			return "";
		}

		public void AddHeaderField (string fieldName, string fieldValue)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = fieldName;
				param [1] = fieldValue;
				DynaInvoke.InvokeMethod (_classDinamicInvoc, "AddHeaderField", param);
			}
		}

		public String GetHeaderField (string fieldName)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = fieldName;
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetHeaderField", param);
			}
			return "";
		}

		public String AddFileAttachment (string path)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = path;
				// Returns whatever string Chilkat's AddFileAttachment gives back; only the
				// missing-object case is mapped to "".
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "AddFileAttachment", param);
			}
			return "";
		}

		public String GetAttachmentFilename (int index)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = index;
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetAttachmentFilename", param);
			}
			return "";
		}

		public Boolean SetAttachmentFilename (int index, string filename)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = index;
				param [1] = filename;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SetAttachmentFilename", param);
			}
			return false;
		}

		public Boolean SaveAttachedFile (int index, string dirPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = index;
				param [1] = dirPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SaveAttachedFile", param);
			}
			return false;
		}

		public EmailWrapper GetAttachedMessage (int index)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = index;
				object res = DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetAttachedMessage", param);
				if (res != null) {
					// A nested message is wrapped like a bundle entry: its runtime type becomes
					// the reflected type, and a null result gives null rather than an empty
					// wrapper.
					return new EmailWrapper (new DynaClassInfo (res.GetType (), res));
				}
			}
			return null;
		}

		public String GetMime ()
		{
			if (_classDinamicInvoc != null) {
				// Null arguments make InvokeMember select the parameterless GetMime.
				return (String)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetMime", null);
			}
			return "";
		}

		public Boolean SaveEml (string emlFilePath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = emlFilePath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SaveEml", param);
			}
			return false;
		}

		public Boolean LoadEml (string emlFilePath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = emlFilePath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "LoadEml", param);
			}
			return false;
		}
	}
}
