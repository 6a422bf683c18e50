
namespace DB
{
    public class AS_TipiDocumento_Corpo_Validation
    {
        public AS_TipiDocumento_Corpo_Validation()
        {
        }
    } // fine class
} // fine namespace
