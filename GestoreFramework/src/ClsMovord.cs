/*
 * Reads order data from DB.movord and returns it as DataTables, after checking that ClsFramework
 * holds a business company code. Four methods identify the order by company code, type, year,
 * series and number and return results through out parameters. The CS_Contratti method uses only
 * company code and number and returns through ref parameters. In every method an empty company
 * code yields false with an explanatory message, a null table from DB.movord yields false with a
 * not-found message, and any non-null table, even without rows, yields true. The company code is
 * always appended as the last query argument.
 */
using System;
using System.Data;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsMovord : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "ClsMovord";
        private static object senderStatico = null;
        #endregion

        #region Costruttori
        public ClsMovord()
        {
        }
        public ClsMovord(object sender)
            : base(sender)
        {
        }
        #endregion

        #region Classi Collection
        /// <summary>
        /// Paging list of ClsMovord. Its TotaleRighePerPaginazione is left at 0 unless a caller
        /// assigns it.
        /// </summary>
        [Serializable]
        public class ClsMovord_Collection : System.Collections.Generic.List<ClsMovord>
        {
            private int _totaleRighePerPaginazione;
            public ClsMovord_Collection()
            {
            }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion

        #region Metodi
        /// <summary>
        /// Keyed only on company code and number, unlike the other methods here. dtArticoli and
        /// msgErrore are ref but are overwritten at the start, so any values the caller passed in
        /// are lost even on failure.
        /// </summary>
        public bool CS_Contratti_DistinctArticoliDistinctArticoli(string codditt, int numero, ref DataTable dtArticoli, ref string msgErrore)
        {
            dtArticoli = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // Query result replaces the new table. A null result leaves dtArticoli null when false
            // is returned.
            dtArticoli = DB.movord.GetDistinctArticoliByContratti(codditt, numero, codAzi);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Standard five-part lookup through DB.movord.GetDistinctArticoli. Both out values are
        /// assigned before the company check so every path leaves them set.
        /// </summary>
        public bool Ordini_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtArticoli, out string msgErrore)
        {
            dtArticoli = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // Zero rows is treated as success. Only a null table reaches the not-found branch
            // below.
            dtArticoli = DB.movord.GetDistinctArticoli(codditt, tipork, anno, serie, numero, codAzi);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same contract as Ordini_DistinctArticoli, returning the DB.movord.GetDistinctCommesse
        /// table.
        /// </summary>
        public bool Ordini_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCommesse, out string msgErrore)
        {
            dtCommesse = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtCommesse = DB.movord.GetDistinctCommesse(codditt, tipork, anno, serie, numero, codAzi);
            if (dtCommesse == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same contract again, with the table from DB.movord.GetDistinctCentri.
        /// </summary>
        public bool Ordini_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCentri, out string msgErrore)
        {
            dtCentri = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtCentri = DB.movord.GetDistinctCentri(codditt, tipork, anno, serie, numero, codAzi);
            if (dtCentri == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the order rows from DB.movord.GetRighe under the same company and null rules as
        /// the distinct lookups above.
        /// </summary>
        public bool Ordini_Righe(string codditt, string tipork, int anno, string serie, int numero, out DataTable dtRighe, out string msgErrore)
        {
            dtRighe = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtRighe = DB.movord.GetRighe(codditt, tipork, anno, serie, numero, codAzi);
            if (dtRighe == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }
        #endregion
    }
}
