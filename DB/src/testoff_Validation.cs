/*
 * Declares an empty testoff_Validation class whose constructor does nothing.
 */
namespace DB
{
    public class testoff_Validation
    {
        public testoff_Validation()
        {
        }
    }
}
