/*
 * Exposes one member of a dynamically loaded MessageSet class: FromCompactString passes its string
 * through DynaInvoke and unboxes the bool result, or returns false when no class reference was
 * obtained.
 */
using System;

namespace ChilkatWrapper
{
	public class MessageSetWrapper : ChilkatBaseWrapper
	{
		public MessageSetWrapper (string pathAssemblyChilkat)
		{
			_pathAssemblyChilkat = pathAssemblyChilkat;
			_classDinamicInvoc = DynaInvoke.GetClassReference (pathAssemblyChilkat, "MessageSet");
		}

		public Boolean FromCompactString (string str)
		{
			if (_classDinamicInvoc != null) {
				object[] param = new object[1];
				param [0] = str;
				return (bool)DynaInvoke.InvokeMethod (_classDinamicInvoc, "FromCompactString", param);
			}
			return false;
		}
	}
}
