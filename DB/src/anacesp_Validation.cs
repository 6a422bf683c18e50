/*
 * Declares an empty public class with no members in namespace DB.
 */
namespace DB
{
    public class anacesp_Validation
    {
    }
}
