/*
 * Declares a class that has only an empty parameterless constructor and no other members.
 */
using System.Data.SqlClient;


namespace DB {
    public class T_Tmp_Multifile_Validation
    {


        public T_Tmp_Multifile_Validation()
        {
        }

        
    }
}
