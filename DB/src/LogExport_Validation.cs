/*
 * Declares an empty LogExport_Validation class with only a parameterless constructor.
 */
namespace DB
{
    public class LogExport_Validation
    {
        public LogExport_Validation() { }
    }
}
