namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderStato_Validation.
	/// </summary>
	public class FE_ProviderStato_Validation
	{
		public FE_ProviderStato_Validation ()
		{
		}
	}
}
