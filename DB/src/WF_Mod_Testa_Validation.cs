namespace DB
{
	/// <summary>
	///  Class to the validate data for the table 'WF_Mod_Testa'.
	/// </summary>
	public class WF_Mod_Testa_Validation
	{
		public WF_Mod_Testa_Validation()
		{
		}
	} // End class
}
