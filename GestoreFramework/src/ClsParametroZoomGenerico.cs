/*
 * Holds one parameter as a code and a value, both strings, through get and set properties that
 * store and return them unchanged with no checks.
 */
using System.Security.Cryptography;



namespace GestoreFramework
{
    public class ClsParametroZoomGenerico
    {
        /// <summary>
        /// Stays null until set, and null or empty input is kept as given.
        /// </summary>
        private string codParametro;

        public string CodParametro
        {
            get
            {               
                return codParametro;
            }
            set
            {
                codParametro = value;
            }
        }

        private string valoreParametro;

        public string ValoreParametro
        {
            get
            {                
                return valoreParametro;
            }
            set
            {
                valoreParametro = value;
            }
        }  
    }

}
