/*
 * Declares a class with no members beyond an empty constructor.
 */
using System.Data.SqlClient;


namespace DB
{
    public class BUS_Link_CampiOggetto_CampiCategoria_Validation
    {
        public BUS_Link_CampiOggetto_CampiCategoria_Validation()
        {
        }
    }
}
