/*
 * Record of one reported error: when it happened, its description text, the calling context and
 * its error type, each held in a plain read/write property. AddErrore fills the first three and
 * leaves TipoErrore at its default.
 */
using System;

namespace GestoreMessaggi
{
    public  class ClsErrore
    {
        private DateTime data;
        private string descrizione;
        private string chiamante;
        private Utility.ClsStrutture.enumTipoErrore tipoErrore;

        public DateTime Data
        {
            get { return data; }
            set { data = value; }
        }

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        public string Chiamante
        {
            get { return chiamante; }
            set { chiamante = value; }
        }

        public Utility.ClsStrutture.enumTipoErrore TipoErrore
        {
            get { return tipoErrore; }
            set { tipoErrore = value; }
        }

       


    }
}
