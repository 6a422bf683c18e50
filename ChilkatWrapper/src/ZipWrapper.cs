/*
 * Wraps a class named "Zip" that is loaded at run time from an assembly path, so the program needs
 * no compile-time reference to it. Every member forwards its call by name through DynaInvoke to
 * the reference kept in the inherited _classDinamicInvoc field. If that reference is null, bool
 * methods return false, and void methods and setters do nothing. Properties are write-only, and
 * methods pass their arguments as an object array in the target's parameter order.
 */
using System;

namespace ChilkatWrapper
{
	public class ZipWrapper : ChilkatBaseWrapper
	{
		public ZipWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			// Looks up "Zip" in the assembly at the given path; if DynaInvoke returns null, every
			// member below falls back to returning false or doing nothing.
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "Zip");
		}

		public Boolean UnlockComponent (string code)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = code;
				// The result is unboxed to bool, so the target method must return a boolean.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnlockComponent", param );
			}
			return false;
		}

		/// <summary>
		/// Write-only: the value is forwarded to the property of the same name and cannot be read
		/// back through this wrapper.
		/// </summary>
		public String Comment {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "Comment", value);
				}
			}
		}

		public String PathPrefix {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "PathPrefix", value);
				}
			}
		}

		public String EncryptPassword {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "EncryptPassword", value);
				}
			}
		}

		/// <summary>
		/// The value is boxed as a bool when it is forwarded to the property of the same name.
		/// </summary>
		public Boolean PasswordProtect {
			set {
				if (_classDinamicInvoc != null) {
					DynaInvoke.InvokeSetProperty (_classDinamicInvoc, "PasswordProtect", value);
				}
			}
		}

		public void SetCompressionLevel (int level)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = level;
				// Whatever the target method returns is discarded.
				DynaInvoke.InvokeMethod (_classDinamicInvoc, "SetCompressionLevel", param);
			}
		}

		public Boolean NewZip (string zipPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = zipPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "NewZip", param);
			}
			return false;
		}

		public Boolean OpenZip (string zipPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = zipPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "OpenZip", param);
			}
			return false;
		}

		public Boolean AppendFiles (string filePattern, bool recurse)
		{
			if (_classDinamicInvoc != null) {
				// Two arguments go in the order pattern first, then the recurse flag, matching the
				// target's parameter order.
				object[] param = new object[2];
				param [0] = filePattern;
				param [1] = recurse;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "AppendFiles", param);
			}
			return false;
		}

		public void AppendNewDir (string dirName)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = dirName;
				DynaInvoke.InvokeMethod (_classDinamicInvoc, "AppendNewDir", param);
			}
		}

		public Boolean WriteZipAndClose ()
		{
			if (_classDinamicInvoc != null) {
				// A null argument array is passed for the parameterless call.
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "WriteZipAndClose", null);
			}
			return false;
		}

		public Boolean Extract (string dirPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = dirPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "Extract", param);
			}
			return false;
		}

		public Boolean UnzipInto (string dirPath)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = dirPath;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "UnzipInto", param);
			}
			return false;
		}

		public void CloseZip ()
		{
			if (_classDinamicInvoc != null) {
				DynaInvoke.InvokeMethod (_classDinamicInvoc, "CloseZip", null);
			}
		}
	}
}
