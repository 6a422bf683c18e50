namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametriValori_Validation.
	/// </summary>
	public class FE_ProviderParametriValori_Validation
	{
		public FE_ProviderParametriValori_Validation ()
		{
		}
	}
}
