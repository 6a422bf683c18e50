/*
 * Resolves the library's ZipEntry class by name and exposes no members.
 */
namespace ChilkatWrapper
{
	public class ZipEntryWrapper : ChilkatBaseWrapper
	{
		public ZipEntryWrapper ()
		{
			_classDinamicInvoc = DynaInvoke.GetClassReference (_pathAssemblyChilkat, "ZipEntry");
		}
	}
}
