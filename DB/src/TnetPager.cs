/// <summary>
/// Turns a one-based page number and a page size into inclusive record positions and a summary
/// label; a null page counts as page 1.
/// </summary>
public class TnetPager
{
        /// <summary>
        /// For example, page 3 with size 20 gives 41 here, and fine gives 60.
        /// </summary>
        public static int inizio(int? numeroPagina, int dimensionePagina)
        {
            int num = numeroPagina ?? 1;
            return ((num - 1) * dimensionePagina) + 1;
        }

        public static int fine(int? numeroPagina, int dimensionePagina)
        {
            int num = numeroPagina ?? 1;
            return num*dimensionePagina;
        }

        /// <summary>
        /// The end shown is start plus the rows actually returned, minus one. Page 3, size 20, 15
        /// rows and 55 in total gives "Record 41 - 55 di 55".
        /// </summary>
        public static string DescrizioneIntervallo(int? numeroPagina, int dimensionePagina, int numeroRigheCollection, int totaleRighe)
        {
            string testo = "Record " + TnetPager.inizio(numeroPagina, dimensionePagina).ToString() +
                                   " - " + (TnetPager.inizio(numeroPagina, dimensionePagina) + numeroRigheCollection - 1) +
                                    " di " + totaleRighe.ToString();
            return testo;
        }
}
