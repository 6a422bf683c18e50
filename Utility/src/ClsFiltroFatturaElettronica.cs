/*
 * Describes one filter condition as plain settable properties: two values, the filter kind, the
 * target column and a flag for a date field. No logic runs when any of them is assigned.
 */
using System.Data.SqlClient;
using System.Windows.Forms;
using Telerik.WinControls.Data;

namespace Utility {
    #region ClsFiltroFatturaElettronica


    public class ClsFiltroFatturaElettronica {
        private bool _TipoCampoData;

        public object Value {
            get;
            set;
        }

        public object Value1 {
            get;
            set;
        }

        public TipoFiltro TipoFiltro {
            get;
            set;
        }

        public NomeColonna Campo {
            get;
            set;
        }

        public bool TipoCampoData {
            get { return _TipoCampoData; }
            set { _TipoCampoData = value; }
        }
    }

    #endregion
}
