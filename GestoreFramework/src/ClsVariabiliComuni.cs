/*
 * An empty class with only a parameterless constructor and no members.
 */
namespace GestoreFramework
{
    public class ClsVariabiliComuni
    {
        #region ..:: Costruttori ::..

        public ClsVariabiliComuni()
        {
        }

        #endregion
    }
}
