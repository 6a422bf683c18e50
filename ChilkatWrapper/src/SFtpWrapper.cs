/*
 * Drives an SFTP session through a dynamically loaded SFtp class, passing each call on by name
 * with its arguments boxed in an object array. Remote directories and files are handled through
 * string handles: OpenDir and OpenFile return a handle, ReadDir, DownloadFile and UploadFile take
 * one, and CloseHandle releases it. The wrapper enforces no call order, so Connect, AuthenticatePw
 * and InitializeSftp run in whatever order the caller uses. When the class reference is null, each
 * member returns false, an empty string or null, and setters drop the value.
 */
using System;

namespace ChilkatWrapper
{
	public class SFtpWrapper : ChilkatBaseWrapper
	{
		public SFtpWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "SFtp");
		}

		public Boolean UnlockComponent()
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				// Uses the base-class constant key for SFtp, so no caller input is involved.
				param [0] = ChilkatBaseWrapper.KeyChilkatDotNet4_SFtp;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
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

		public bool Connect (string domainName, int port)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = domainName;
				param [1] = port;
				// The port is boxed as an int in the argument array, so the invoked method
				// receives it as an Int32.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Connect", param);
			}
			return false;
		}

		public Boolean RemoveFile (string FileName)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = FileName;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "RemoveFile", param );
			}
			return false;
		}

		public bool AuthenticatePw (string login, string password)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = login;
				param [1] = password;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "AuthenticatePw", param);
			}
			return false;
		}

		public bool InitializeSftp ()
		{
			if (_classDinamicInvoc != null) {
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "InitializeSftp", null);
			}
			return false;
		}

		public bool DownloadFileByName (string remoteFilePath, string localFilePath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = remoteFilePath;
				param [1] = localFilePath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "DownloadFileByName", param);
			}
			return false;
		}

		public bool DownloadFile (string handle, string toFilename)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = handle;
				param [1] = toFilename;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "DownloadFile", param);
			}
			return false;
		}

		public string OpenDir (string path)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = path;
				// An empty string here means no class was loaded. Passing it on to ReadDir or
				// CloseHandle simply forwards the empty handle.
				return (string)DynaInvoke.InvokeMethod (_classDinamicInvoc, "OpenDir", param);
			}
			return "";
		}

		public SFtpDirWrapper ReadDir (string handle)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = handle;
				return (SFtpDirWrapper)DynaInvoke.InvokeMethod (_classDinamicInvoc, "ReadDir", param);
			}
			return null;
		}

		public bool CloseHandle (string handle)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = handle;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "CloseHandle", param);
			}
			return false;
		}

		public bool SyncTreeDownload (string remoteRoot, string localRoot, Int32 mode, bool recurse)
		{

			if (_classDinamicInvoc != null) {
				object[] param = new object[4];
				param [0] = remoteRoot;
				param [1] = localRoot;
				// mode and recurse are passed through unchecked; the meaning of each mode value is
				// left to the loaded library.
				param [2] = mode;
				param [3] = recurse;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "SyncTreeDownload", param);
			}
			return false;
		}

		public string OpenFile (string remotePath, string access, string createDisposition)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[3];
				param [0] = remotePath;
				param [1] = access;
				param [2] = createDisposition;
				// access and createDisposition are forwarded as plain strings with no validation.
				// The returned handle is the value that UploadFile and DownloadFile expect.
				return (string)DynaInvoke.InvokeMethod (_classDinamicInvoc, "OpenFile", param);
			}
			return "";
		}

		public bool UploadFile (string handle, string fromFilename)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[2];
				param [0] = handle;
				param [1] = fromFilename;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UploadFile", param);
			}
			return false;
		}
	}
}
