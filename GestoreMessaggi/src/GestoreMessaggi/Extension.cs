/*
 * Joins the descriptions of a list of errors, each followed by Environment.NewLine. A null or
 * empty list yields an empty string, matching the text GettMessaggiArray builds.
 */
using System;
using System.Collections.Generic;

namespace GestoreMessaggi
{
    public static class Extension
    {
        public static string GetDescrizioneErrore(this List<ClsErrore> errore)
        {
            string strRes = ""; 
            if (errore != null)
            {
                foreach (var item in errore)
                {
                    strRes = strRes+ item.Descrizione + Environment.NewLine;
                }
                
            }
            return strRes;
        }

    }
}
