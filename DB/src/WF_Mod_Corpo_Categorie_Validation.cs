namespace DB
{
	/// <summary>
	///  Class to the validate data for the table 'WF_Mod_Corpo_Categorie'.
	/// </summary>
	public class WF_Mod_Corpo_Categorie_Validation
	{
		public WF_Mod_Corpo_Categorie_Validation()
		{
		}
	} // End class
}
