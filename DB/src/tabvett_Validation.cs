/*
 * Declares tabvett_Validation, an empty class with only a parameterless constructor.
 */
namespace DB
{
    public class tabvett_Validation
    {
        public tabvett_Validation()
        {
        }
    }
}
