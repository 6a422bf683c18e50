/*
 * Static helpers for choosing a folder, trimming paths, checking numbers, left padding and, above
 * all, moving through an ordered list of document entries to the first, previous, next or last
 * one, either across all entries or only within one category. Every navigation method on Documento
 * lists starts from GetIndex, which finds the current entry by id and category and falls back to
 * the first entry of that category. It then steps or scans from that position. When no move is
 * possible it returns the current position instead of failing. No state is shared: each method
 * works only on its arguments.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;

namespace Utility
{
    public static class ClsFunzioni
    {

        /// <summary>
        /// Opens a folder dialog at the given path with the new-folder button enabled. It returns
        /// the chosen path, or an empty string when the dialog ends with anything other than OK, so
        /// callers must treat empty as "keep the old folder".
        /// </summary>
        public static string ImpostaCartella(string cartella)
        {
            FolderBrowserDialog dlg = new FolderBrowserDialog();
            dlg.ShowNewFolderButton = true;
            dlg.SelectedPath = cartella;
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                return dlg.SelectedPath;
            }
            else
            {
                return string.Empty;
            }

        }

        /// <summary>
        /// TrimEnd removes every trailing backslash, not just one: "C:\dati\\" becomes "C:\dati"
        /// and a drive root "C:\" becomes "C:". A null path throws.
        /// </summary>
        public static string DequalifyPath(string path)
        {
            if (path.EndsWith("\\"))
            {
                path = path.TrimEnd(new char[] { '\\' });
            }
            return path;
        }

        /// <summary>
        /// True only when the text converts both to a 64-bit integer and to a double, using the
        /// current culture. "42" passes. "4.2" fails the Int64 step, "" and "abc" raise
        /// FormatException, and digits beyond the Int64 range overflow, so all of these return
        /// false.
        /// </summary>
        public static bool IsNumeric(string valore)
        {
            try
            {
                System.Convert.ToInt64(valore);
                System.Convert.ToDouble(valore);
                return true;
            }
            catch
            {
                return false;
            }
        }
        #region ANTEPRIMA

        /// <summary>
        /// Position of the first entry equal to valore, or -1 when it is absent.
        /// </summary>
        public static int GetIndex(List<int> listaDocumenti, int valore)
        {
            return listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });
        }

        /// <summary>
        /// Works in two passes: an exact match on both id and category first, then the first entry
        /// of that category, so navigation still starts inside the category when the id is gone. It
        /// returns -1 only when no entry has the category. Example: categories [3,5,5] and ids
        /// [10,11,12], looking for id 99 in category 5, returns 1.
        /// </summary>
        public static int GetIndex(List<Documento> listaDocumenti, int codiceCategoria, int valore)
        {
            for (int i = 0; i < listaDocumenti.Count; i++)
            {
                if ((listaDocumenti[i].idDocumento == valore) && (listaDocumenti[i].idCategoria == codiceCategoria))
                    return i;
            }

            for (int i = 0; i < listaDocumenti.Count; i++)
            {
                if (listaDocumenti[i].idCategoria == codiceCategoria)
                    return i;
            }
            return -1;
        }

        /// <summary>
        /// Unlocked mode moves one place forward across all categories and stays put at the end.
        /// Locked mode scans forward for the next entry of the same category and keeps the current
        /// index if none follows. Example: categories [5,7,5,7] from index 0 in category 5 give 1
        /// unlocked and 2 locked. If GetIndex returns -1 on a non-empty list, unlocked yields 0 and
        /// locked yields -1.
        /// </summary>
        public static int GetIndexSuccessivo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);
            //NAVIGAZIONE SENZA FILTRO SU CATEGORIA
            if (bBloccaCategoria == false)
            {
                if ((indice + 1) <= (listaDocumenti.Count - 1))
                    return indice + 1;
                else
                    return indice;
            }
            //NAVIGAZIONE SULLE PAGINE DELLA CATEGORIA
            else
            {

                // Starting at index+1 skips the current entry, so a category with a single entry
                // leaves the position unchanged.
                int iSecondoIndice = (indice + 1);

                //SE CONDIZIONE HO RAGGIUNTO L'ULTIMO INDICE DELLA LISTA CORRENTE, ALLORA RITORNO L'INDICE CORRENTE
                //CIOE NON SCORRE
                if (iSecondoIndice > (listaDocumenti.Count - 1))
                    return indice;

                //SE VERO, SEGUO LA LOGICA DI NAVIGAZIONE PAGINE CATEGORIA, SE lA CATEGORIA DI APPARTENENZA DEI DOCUMENTI CORRENTE E LA 
                //CATEGORIA CORRENTE, ALLORA SEGUO LA LOGICA, ALTRIMENTI (ELSE) FAI CONTINUARE LA RICERCA.
                for (int i = iSecondoIndice; i < listaDocumenti.Count; i++)
                {
                    if (listaDocumenti[i].idCategoria == codiceCategoria)
                        return i;

                    //ALTRIMENTI FAI SCORRERE FINO FINO ALL'ULTIMO ELEMENTO DELALLISTA, E FAI SCORRERE SE ESISTONO
                    //ALTRI DOCUMENTI IN ALTRE CATEGORIE
                }
            }

            return indice;
        }

        /// <summary>
        /// Same stepping as unlocked mode, on a plain list of ids. A missing id gives -1+1 = 0, the
        /// first element, while an empty list gives -1.
        /// </summary>
        public static int GetIndexSuccessivo(List<int> listaDocumenti, int valore)
        {
            int indice = listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });

            if ((indice + 1) <= (listaDocumenti.Count - 1))
                return indice + 1;
            else
                return indice;

        }


        /// <summary>
        /// Mirror of GetIndexSuccessivo going backwards. Unlocked mode moves to index-1 unless
        /// already at 0. Locked mode scans from index-1 down to 0 for the same category. Example:
        /// categories [5,7,5] at index 2 give 1 unlocked and 0 locked. A -1 from GetIndex comes
        /// back unchanged.
        /// </summary>
        public static int GetIndexPrecedente(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            int indice = GetIndex(listaDocumenti, codiceCategoria, valore);
            if (bBloccaCategoria == false)
            {
                if ((indice - 1) >= 0)
                    return indice - 1;
                else
                    return indice;
            }
            else
            {
                int numIndicePrecedente = indice - 1;
                if (numIndicePrecedente < 0)
                    return indice;
                else
                {
                    for (int i = numIndicePrecedente; i >= 0; i--)
                    {
                        if (listaDocumenti[i].idCategoria == codiceCategoria)
                            return i;
                    }

                }
            }

            return indice;
        }

        /// <summary>
        /// At the first element, or when the id is missing, the found index (0 or -1) is returned
        /// instead of moving.
        /// </summary>
        public static int GetIndexPrecedente(List<int> listaDocumenti, int valore)
        {
            int indice = listaDocumenti.FindIndex(delegate(int c) { return c.Equals(valore); });
            if ((indice - 1) >= 0)
                return indice - 1;
            else
                return indice;
        }



        /// <summary>
        /// Unlocked mode returns Count-1 without looking at the current entry, which is -1 for an
        /// empty list. Locked mode scans from the end down to just past the current index for the
        /// category's last entry. If there is none, it calls GetIndex again and returns the current
        /// index.
        /// </summary>
        public static int GetIndexUltimo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            if (bBloccaCategoria == false)
            {
                return listaDocumenti.Count - 1;
            }
            else//when bbloccaCategoria is true
            {
                int index = GetIndex(listaDocumenti, codiceCategoria, valore);
                for (int i = listaDocumenti.Count - 1; i > index; i--)
                {
                    if (listaDocumenti[i].idCategoria == codiceCategoria)
                        return i;
                }
            }
            return GetIndex(listaDocumenti, codiceCategoria, valore);


        }

        /// <summary>
        /// Unlocked mode returns 0, even for an empty list. Locked mode scans from 0 up to, but not
        /// including, the current index for the category's first entry. If the current entry is
        /// already first, the loop finds nothing and GetIndex returns the current index.
        /// </summary>
        public static int GetIndexPrimo(List<Documento> listaDocumenti, int codiceCategoria, int valore, bool bBloccaCategoria)
        {
            if (bBloccaCategoria == false)
            {
                return 0;
            }
            else
            {
                int index = GetIndex(listaDocumenti, codiceCategoria, valore);
                for (int i = 0; i < index; i++)
                {
                    if (listaDocumenti[i].idCategoria == codiceCategoria)
                        return i;
                }
            }
            return GetIndex(listaDocumenti, codiceCategoria, valore);
        }

        #endregion

        #region FUNZIONI UTILITY

        /// <summary>
        /// Pads on the left up to lunghezza. Text that is already as long or longer comes back
        /// unchanged and is never cut. Example: ("42", 5, '0') gives "00042" and ("123456", 3, '0')
        /// gives "123456". A null valore throws.
        /// </summary>
        public static string GetStringaLunghezzaFissa(string valore, int lunghezza, char carattere)
        {
            string valoreRitorno = valore;

            if (valore.Length < lunghezza)
            {
                // aggiungo a sinistra tanti caratteri quanti mancano a raggiungere la lunghezza
                valoreRitorno = valore.PadLeft(lunghezza, carattere);
            }

            return valoreRitorno;

        }
        #endregion


    }
}
