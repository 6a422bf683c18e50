/*
 * Declares an empty validation class for FE_Consolle notifications.
 */
#region Using

using System.Xml.Serialization;





#endregion

namespace DB
{
	public class FE_Consolle_Notifiche_Validation
	{
	}
}
