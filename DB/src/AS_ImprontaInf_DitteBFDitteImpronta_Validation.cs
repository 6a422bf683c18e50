namespace DB
{
	/// <summary>
	/// Summary description for AS_ImprontaInf_DitteBFDitteImpronta
	/// </summary>

	public class AS_ImprontaInf_DitteBFDitteImpronta_Validation
	{
		public AS_ImprontaInf_DitteBFDitteImpronta_Validation()
		{}
	}
}
