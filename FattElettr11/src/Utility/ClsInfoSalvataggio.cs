/*
 * Describes one entry to save: a table name, its field/value pairs, whether it is principal, an
 * optional DataRow, a ForzaRicerca flag and an ID. It is plain state with no logic;
 * ClsBusSalvataggio keeps a list of these entries.
 */
namespace Utility
{
    using System.Collections.Generic;
    using System.Data;

    public class ClsInfoSalvataggio
    {
        private string tabellaGestionale;
        private bool bprincipale;
        /// <summary>
        /// This starts null, so a new instance has no dictionary until one is set.
        /// </summary>
        private Dictionary<string, string> listCampiValore;
        private bool _ForzaRicerca;
        /// <summary>
        /// ID is -1 until assigned, and copies made by MergeBusSalvataggio get -1 again.
        /// </summary>
        private int _id = -1;

        public string TabellaGestionale
        {
            get
            {
                return this.tabellaGestionale;
            }
            set
            {
                this.tabellaGestionale = value;
            }
        }

        public bool bPrincipale
        {
            get
            {
                return this.bprincipale;
            }
            set
            {
                this.bprincipale = value;
            }
        }

        public DataRow DataRowMappatura { get; set; }

        public Dictionary<string, string> ListCampiValore
        {
            get
            {
                return this.listCampiValore;
            }
            set
            {
                this.listCampiValore = value;
            }
        }

        public bool ForzaRicerca
        {
            get
            {
                return _ForzaRicerca;
            }
            set
            {
                _ForzaRicerca = value;
            }
        }

        public int ID
        {
            get
            {
                return _id;
            }
            set
            {
                _id = value;
            }
        }
    }
}
