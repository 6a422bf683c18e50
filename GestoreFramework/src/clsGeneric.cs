/*
 * Reads the key columns of a table, optionally from another database, through DB.EntityDinamica,
 * and returns their COLUMN_NAME values in order as a list, with true whenever it completes.
 */
namespace GestoreFramework
{
    using System.Collections.Generic;
    using System.Data;

    public class clsGeneric : Cls_Base
    {
        public bool getListFileds(string tableName, string idDBalternativo, out List<string> retval)
        {
            DataTable dt = DB.EntityDinamica.getKeyColumns(tableName, idDBalternativo);
            retval = new List<string>();
            foreach (DataRow rw in dt.Rows)
            {
                retval.Add(rw["COLUMN_NAME"].ToString());
            }

            return true;
        }
    }
}
