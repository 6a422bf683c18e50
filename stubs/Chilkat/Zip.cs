// Stand-in for Chilkat: Zip and ZipEntry, writing and reading zip files, handed to SharpZipLib.
using System;
using System.Collections.Generic;
using System.IO;
using SZ = ICSharpCode.SharpZipLib.Zip;

namespace Chilkat
{
	public class Zip : ChilkatObject
	{
		// Name in the zip -> file on disk (null for a directory entry); written by WriteZipAndClose.
		private readonly List<KeyValuePair<string, string>> _entries = new List<KeyValuePair<string, string>> ();
		private string _fileName;
		private int _level = 6;

		public string Comment { get; set; } = "";

		// Put before the name of each entry appended after it is set.
		public string PathPrefix { get; set; } = "";

		public string EncryptPassword { get; set; } = "";

		// True: the entries are written with the classic zip password (ZipCrypto) EncryptPassword.
		public bool PasswordProtect { get; set; }

		public void SetCompressionLevel (int level)
		{
			_level = level;
		}

		public bool NewZip (string zipPath)
		{
			CloseZip ();
			_fileName = zipPath;
			return Ok ();
		}

		public bool OpenZip (string zipPath)
		{
			try {
				CloseZip ();
				using (new SZ.ZipFile (Native (zipPath))) {
				}
				_fileName = zipPath;
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		// filePattern is a directory and a file mask (e.g. C:\dir\*); the entries keep the path below that directory.
		public bool AppendFiles (string filePattern, bool recurse)
		{
			try {
				string pattern = Native (filePattern);
				string dir = Path.GetDirectoryName (pattern);
				if (string.IsNullOrEmpty (dir))
					dir = ".";
				string[] files = Directory.GetFiles (dir, Path.GetFileName (pattern), recurse ? SearchOption.AllDirectories : SearchOption.TopDirectoryOnly);
				foreach (string file in files)
					_entries.Add (new KeyValuePair<string, string> (EntryName (file.Substring (dir.Length)), file));
				return files.Length > 0 ? Ok () : Fail ("AppendFiles: no file matches " + filePattern);
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public ZipEntry AppendNewDir (string dirName)
		{
			_entries.Add (new KeyValuePair<string, string> (EntryName (dirName).TrimEnd ('/') + "/", null));
			Ok ();
			return new ZipEntry ();
		}

		public bool WriteZipAndClose ()
		{
			try {
				using (SZ.ZipOutputStream zip = new SZ.ZipOutputStream (File.Create (Native (_fileName)))) {
					zip.SetLevel (_level);
					if (PasswordProtect && !string.IsNullOrEmpty (EncryptPassword))
						zip.Password = EncryptPassword;
					zip.SetComment (Comment ?? "");
					foreach (KeyValuePair<string, string> entry in _entries) {
						SZ.ZipEntry zipEntry = new SZ.ZipEntry (entry.Key);
						if (entry.Value != null) {
							zipEntry.DateTime = File.GetLastWriteTime (entry.Value);
							zipEntry.Size = new FileInfo (entry.Value).Length;
						}
						zip.PutNextEntry (zipEntry);
						if (entry.Value != null)
							using (FileStream source = File.OpenRead (entry.Value))
								source.CopyTo (zip);
						zip.CloseEntry ();
					}
				}
				CloseZip ();
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		// Extracts the open zip into dirPath, keeping the paths stored in it.
		public bool Extract (string dirPath)
		{
			try {
				new SZ.FastZip { Password = EncryptPassword == "" ? null : EncryptPassword }.ExtractZip (Native (_fileName), Native (dirPath), null);
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		// Extracts every file of the open zip straight into dirPath, leaving out the paths stored in it.
		public bool UnzipInto (string dirPath)
		{
			try {
				using (SZ.ZipFile zip = new SZ.ZipFile (Native (_fileName))) {
					if (EncryptPassword != "")
						zip.Password = EncryptPassword;
					foreach (SZ.ZipEntry entry in zip) {
						if (!entry.IsFile)
							continue;
						using (Stream source = zip.GetInputStream (entry))
						using (FileStream target = File.Create (Path.Combine (Native (dirPath), Path.GetFileName (entry.Name))))
							source.CopyTo (target);
					}
				}
				return Ok ();
			} catch (Exception ex) {
				return Fail (ex);
			}
		}

		public void CloseZip ()
		{
			_entries.Clear ();
			_fileName = null;
		}

		private string EntryName (string relativePath)
		{
			string name = (PathPrefix ?? "").Replace ('\\', '/');
			if (name != "" && !name.EndsWith ("/"))
				name += "/";
			return name + relativePath.Replace ('\\', '/').TrimStart ('/');
		}

		// Chilkat takes \ and / alike as separators: on this system the paths are made native.
		private static string Native (string path)
		{
			return Path.DirectorySeparatorChar == '/' ? path.Replace ('\\', '/') : path;
		}
	}

	public class ZipEntry
	{
	}
}
