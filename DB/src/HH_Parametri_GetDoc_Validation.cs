namespace DB
{
	/// <summary>
	/// Classe di validazione associata alla tabella/vista HH_Parametri_GetDoc
	/// </summary>
	public class HH_Parametri_GetDoc_Validation
	{
	}
}
