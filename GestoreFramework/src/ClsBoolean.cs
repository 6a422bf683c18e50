/*
 * Converts between bool and the one-letter flags "S" and "N". GetString(true) gives "S", and
 * GetBool maps "S" to true and any other value to false.
 */
namespace GestoreFramework
{
    public static class ClsBoolean
    {    
        /// <summary>
        /// The match is exact and case-sensitive, so "s", " S" and null return false just as "N"
        /// does.
        /// </summary>
        public static bool GetBool(string strBool)
        {
            if (strBool == "S")
            {
                return true;
            }
            else if (strBool == "N")
            {
                return false;
            }
            return false;
        }

        public static string GetString(bool booleano)
        {
            if(booleano == true)
            {
                return "S";
            }
            else
            {
                return "N";
            }
        }
    }
}
