namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametri_Validation.
	/// </summary>
	public class FE_ProviderParametri_Validation
	{
		public FE_ProviderParametri_Validation ()
		{
		}
	}
}
