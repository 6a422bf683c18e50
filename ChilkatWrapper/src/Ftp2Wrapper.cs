/*
 * Exposes FTP, SFTP directory and SFTP file objects from a dynamically loaded library through
 * calls made by name. Each wrapper resolves a class by name in its constructor and keeps the
 * reference in the inherited _classDinamicInvoc. Every member then passes that reference, the
 * member name and an object array of arguments to DynaInvoke. When the reference is null, members
 * do nothing and return a fallback value (false, 0, null, an empty string or -1) instead of
 * throwing. Ftp2Wrapper is set up through write-only properties before Connect, then used for
 * transfers and closed with Disconnect.
 */
using System;


namespace ChilkatWrapper
{
	public class Ftp2Wrapper : ChilkatBaseWrapper
	{
		public Ftp2Wrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "Ftp2");
		}

		public Boolean UnlockComponent()
		{
			// The key comes from a constant on the base class rather than a parameter, so every
			// instance unlocks with the same value.
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = ChilkatBaseWrapper.KeyChilkatDotNet4_Ftp2;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
		}


		public Int32 GetSizeByName (string filename)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = filename;
				// The (Int32) cast unboxes the returned object, so it succeeds only when the
				// invoked method returns an int, and a null result throws. The fallback of 0
				// cannot be told apart from a genuinely empty file.
				return (Int32)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetSizeByName", param);
			}
			return 0;
		}

		public String Hostname {
			// These properties only have setters, so when no class is loaded the assigned value is
			// dropped silently and there is no getter to check it.
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Hostname", value);
				}
			}
		}

		public String Username {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Username", value);
				}
			}
		}

		public String Password {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Password", value);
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

		public Boolean Passive {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Passive", value);
				}
			}
		}

		public Int32 IdleTimeoutMs {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "IdleTimeoutMs", value);
				}
			}
		}

		public Int32 ConnectTimeoutMs {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "ConnectTimeoutMs", value);
				}
			}
		}

		public Boolean PutFile (string localFilePath, string remoteFilePath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = localFilePath;
				param [1] = remoteFilePath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "PutFile", param);
			}
			return false;
		}

		public Boolean Disconnect ()
		{
			if (_classDinamicInvoc != null) {
				// Null is passed as the argument array because the invoked method takes no
				// arguments.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Disconnect", null);
			}
			return false;
		}

		public Boolean Connect ()
		{
			if (_classDinamicInvoc != null) {
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Connect", null);
			}
			return false;
		}

		public Boolean ChangeRemoteDir (string remoteDirPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = remoteDirPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "ChangeRemoteDir", param);
			}
			return false;
		}
	}

	public class SFtpDirWrapper : ChilkatBaseWrapper
	{
		public SFtpDirWrapper ()
		{
			// No path is passed in, so the class is resolved with whatever _pathAssemblyChilkat
			// the base holds when the constructor runs.
			_classDinamicInvoc = DynaInvoke.GetClassReference (_pathAssemblyChilkat, "SFtpDir");
		}

		public int NumFilesAndDirs {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "NumFilesAndDirs");
				}
				return 0;
			}
		}

		public SFtpFileWrapper GetFileObject (int index)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = index;
				return (SFtpFileWrapper)DynaInvoke.InvokeMethod (_classDinamicInvoc, "GetFileObject", param);
			}
			return null;
		}
	}

	public class SFtpFileWrapper : ChilkatBaseWrapper
	{
		public SFtpFileWrapper ()
		{
			_classDinamicInvoc = DynaInvoke.GetClassReference (_pathAssemblyChilkat, "SFtpFile");
		}

		public String Filename {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "Filename");
				}
				return "";
			}
		}

		public String FileType {
			get {
				if (_classDinamicInvoc != null) {
					return (String)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "FileType");
				}
				return "";
			}
		}

		public Int32 Size32 {
			get {
				if (_classDinamicInvoc != null) {
					return (Int32)DynaInvoke.InvokeGetProperty (_classDinamicInvoc, "Size32");
				}
				// -1 rather than 0 marks the missing class, since 0 is a valid file size.
				return -1;
			}
		}
	}
}
