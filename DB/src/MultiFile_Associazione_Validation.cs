/*
 * Defines an empty class whose only member is a no-argument constructor.
 */
using Utility;

namespace DB
{
    public class MultiFile_Associazione_Validation
    {
        public MultiFile_Associazione_Validation() { }
    }
}
