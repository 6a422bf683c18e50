namespace DB
{
	/// <summary>
	/// Summary description for AS_Lotti_Corpo
	/// </summary>

	public class AS_Lotti_Corpo_Validation
	{
		public AS_Lotti_Corpo_Validation()
		{}
	}
}
