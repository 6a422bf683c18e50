/*
 * A string-keyed dictionary of SqlDbType values that adds nothing to its base class.
 */
using System.Collections.Generic;
using System.Data;

public class EntityQuery_ColumnSqlDbType : Dictionary<string, System.Data.SqlDbType>
{
    public EntityQuery_ColumnSqlDbType()
    {
        
    }
}
