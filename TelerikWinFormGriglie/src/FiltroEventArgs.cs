/*
 * Event arguments that carry a nullable current document code and the list of generic filters set
 * in the dynamic filter.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Documento corrente e filtri impostati nel filtro dinamico
    /// </summary>
    public class FiltroEventArgs : EventArgs
    {
        public int? codiceDocCorrente { get; set; }
        public List<ClsFiltroGenerico> filtro { get; set; }

        public FiltroEventArgs(int? codiceDocCorrente, List<ClsFiltroGenerico> filtro)
        {
            this.codiceDocCorrente = codiceDocCorrente;
            this.filtro = filtro;
        }
    }
}
