using System.Data.SqlClient;

namespace DB {
	/// <summary>
	/// Summary description for MultiFile_ViewCampiTabBase_Validation
	/// </summary>
	public class MultiFile_ViewCampiTabBase_Validation
	{
		public MultiFile_ViewCampiTabBase_Validation()
		{

		}
	}
}
