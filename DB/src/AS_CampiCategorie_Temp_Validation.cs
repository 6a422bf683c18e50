/*
 * Empty validation class for AS_CampiCategorie_Temp, with no members.
 */
namespace DB
{
    #region AS_CampiCategorie_Temp
    #region AS_CampiCategorie_Temp_Validation
    public class AS_CampiCategorie_Temp_Validation
    {
    }
    #endregion
    #endregion
}
