/*
 * Declares testmag_Validation as a public class with no members.
 */
using Utility;

namespace DB
{
    public class testmag_Validation
    {
    }
}
