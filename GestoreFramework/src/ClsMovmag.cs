/*
 * Runs the Articoli, Commesse and Centri queries of DB.movmag for one warehouse document,
 * identified by company code, type, year, series and number, and hands back each result as a
 * DataTable. Every method follows the same steps: set both out values, read the business company
 * code from ClsFramework, stop with an error message if that code is empty, then pass the five key
 * values plus the company code to the matching DB.movmag query. A null table from the query
 * becomes false with a not-found message. Any non-null table is returned with true. The _movmag
 * variants call the DB.movmag queries of the same name and keep the same contract.
 */
using System;
using System.Data;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Holds no per-call state. Every method reads the business company code through a static
    /// member of ClsFramework and delegates to DB.movmag, so the instance only carries the sender
    /// that the second constructor hands to Cls_Base.
    /// </summary>
    public class ClsMovmag : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "ClsMovmag";
        private static object senderStatico = null;
        #endregion

        #region Costruttori
        public ClsMovmag()
        {
        }
        public ClsMovmag(object sender)
            : base(sender)
        {
        }
        #endregion

        #region Classi Collection
        /// <summary>
        /// List of ClsMovmag that also carries a total row count for paging. Nothing in this class
        /// fills the list or the count, so TotaleRighePerPaginazione stays 0 unless a caller sets
        /// it.
        /// </summary>
        [Serializable]
        public class ClsMovmag_Collection : System.Collections.Generic.List<ClsMovmag>
        {
            private int _totaleRighePerPaginazione;
            public ClsMovmag_Collection()
            {
            }
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion

        /// <summary>
        /// Returns true with dt taken from DB.movmag.GetDistinctArticoli, or false with msgErrore
        /// set. Both out values are assigned at the top, so each is valid on every return path,
        /// including the early exit.
        /// </summary>
        public bool DocMag_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            // An empty code means no business company is linked to ClsFramework.CodiceDitta. In
            // that case the query is never run and dt stays the new empty table.
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // codAzi goes after the five document key values, and on this path it is always
            // non-empty.
            dt = DB.movmag.GetDistinctArticoli(codditt, tipork, anno, serie, numero, codAzi);
            // Only null counts as failure. A table with zero rows passes this check and the method
            // returns true, so callers must test dt.Rows.Count themselves.
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Same contract as DocMag_DistinctArticoli, but the rows come from
        /// DB.movmag.GetDistinctArticoli_movmag.
        /// </summary>
        public bool DocMag_DistinctArticoli_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movmag.GetDistinctArticoli_movmag(codditt, tipork, anno, serie, numero, codAzi);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Same five-part document key, company check and null rule as above. The table comes from
        /// DB.movmag.GetDistinctCommesse.
        /// </summary>
        public bool DocMag_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movmag.GetDistinctCommesse(codditt, tipork, anno, serie, numero, codAzi);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Same contract, with the table from DB.movmag.GetDistinctCentri. An empty result still
        /// returns true.
        /// </summary>
        public bool DocMag_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movmag.GetDistinctCentri(codditt, tipork, anno, serie, numero, codAzi);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Like DocMag_DistinctCommesse, but backed by DB.movmag.GetDistinctCommesse_movmag.
        /// </summary>
        public bool DocMag_DistinctCommesse_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movmag.GetDistinctCommesse_movmag(codditt, tipork, anno, serie, numero, codAzi);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// Like DocMag_DistinctCentri, but backed by DB.movmag.GetDistinctCentri_movmag. The error
        /// texts are identical across all six methods, so a message alone doesn't show which query
        /// failed.
        /// </summary>
        public bool DocMag_DistinctCentri_movmag(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movmag.GetDistinctCentri_movmag(codditt, tipork, anno, serie, numero, codAzi);
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }
    }
}
