/*
 * Declares two classes, GestoreTabelleBase and GestoreTabelleDinamiche, which hold no state and
 * have only an empty public parameterless constructor.
 */
using System.Data.SqlClient;



using Utility;

namespace GestoreFramework
{
    public class GestoreTabelleBase
    {
        #region Constructor & Destructor
        public GestoreTabelleBase()
        {
        }
        #endregion

    }




    public class GestoreTabelleDinamiche
    {
        #region Costructor



        public GestoreTabelleDinamiche()
        {
        }

        #endregion
    }
}
