/*
 * Defines an empty class with only a constructor that does nothing.
 */
using Utility;

namespace DB
{
    public class MultiFile_CategoriaTabBase_Validation
    {
        public MultiFile_CategoriaTabBase_Validation() { }
    }
}
