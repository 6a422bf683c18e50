/*
 * Declares FE_Consolle_Validation in the DB namespace as a class without members.
 */
namespace DB
{

    public class FE_Consolle_Validation
    {
    }
}
