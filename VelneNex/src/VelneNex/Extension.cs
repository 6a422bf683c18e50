using System.Collections.Generic;
using System.IO;

namespace VelneNex
{
    static class Extension
    {
        #region Funzioni
        /// <summary>
        /// Toglie dall'elenco i file da escludere (thumbs.db)
        /// </summary>
        /// <param name="args">Percorsi dei file da filtrare</param>
        public static string[] TogliFileEsclusi(this string[] args)
        {
            List<string> ListaFileValidi = new List<string>();


            //Scorrere tutti i parametri passati in input
            // e toglie dal elenco file da scartare
            foreach (string Parametro in args)
            {
                if (string.Compare("thumbs.db", Path.GetFileName(Parametro), true) != 0)
                {
                    //Aggiunge file al array che contiene file da elaborare
                    ListaFileValidi.Add(Parametro);
                }
            }

            return ListaFileValidi.ToArray();
        }
        #endregion
    }
}
