/*
 * Looks up offer data in DB.movoff by company code, type, year, series, number and version, after
 * checking that ClsFramework has a business company code. GetClienteByOfferta and GetLeadByOfferta
 * return a string directly, with "" as the failure value, and report errors only through
 * msgErrore. The other methods return bool. chekEsistenzaOfferta treats both a null table and a
 * table with no rows as not found. Offerte_DistinctArticoli and Offerta_Righe fail only on null.
 * Every query receives the business company code as its last argument.
 */
using System;
using System.Data;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsMovoff : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "ClsMovoff";
        private static object senderStatico = null;
        #endregion

        #region Costruttori
        public ClsMovoff()
        {
        }
        public ClsMovoff(object sender)
            : base(sender)
        {
        }
        #endregion

        #region Classi Collection
        /// <summary>
        /// Paging list of ClsMovoff. TotaleRighePerPaginazione defaults to 0 and is never set
        /// inside this class.
        /// </summary>
        [Serializable]
        public class ClsMovoff_Collection : System.Collections.Generic.List<ClsMovoff>
        {
            private int _totaleRighePerPaginazione;
            public ClsMovoff_Collection()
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
        /// Returns the DB.movoff result as is. msgErrore is written only on the missing-company
        /// exit and otherwise keeps whatever the caller passed in, so test msgErrore rather than
        /// the returned string to detect that case.
        /// </summary>
        public string GetClienteByOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return "";
            }
            return DB.movoff.GetClienteByOfferta(codditt, tipork, anno, serie, numero, versione, codAzi);
        }
        /// <summary>
        /// Mirrors GetClienteByOfferta using DB.movoff.GetLeadByOfferta, with the same empty-string
        /// and msgErrore rules.
        /// </summary>
        public string GetLeadByOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return "";
            }
            return DB.movoff.GetLeadByOfferta(codditt, tipork, anno, serie, numero, versione, codAzi);
        }
        /// <summary>
        /// Unlike the table lookups, this requires at least one row. For example, a GetOfferta
        /// result with 0 rows gives false with the not-found message, and 1 or more rows give true.
        /// The table itself is discarded once counted.
        /// </summary>
        public bool chekEsistenzaOfferta(string codditt, string tipork, int anno, string serie, int numero, int versione, ref string msgErrore)
        {
            DataTable dt = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dt = DB.movoff.GetOfferta(codditt, tipork, anno, serie, numero, versione, codAzi);
            // The null test must come before the Rows.Count test, since reading Rows on a null
            // table would throw.
            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            if (dt.Rows.Count == 0)
            {
                msgErrore = "Nessun record trovato nel database del gestionale";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Fills dtArticoli from DB.movoff.GetDistinctArticoli. The version is part of the key, and
        /// an empty but non-null table still returns true.
        /// </summary>
        public bool Offerte_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, int versione, out DataTable dtArticoli, out string msgErrore)
        {
            dtArticoli = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // The earlier empty table is replaced by the query result, which may be null. In that
            // case the caller receives null together with false.
            dtArticoli = DB.movoff.GetDistinctArticoli(codditt, tipork, anno, serie, numero, versione, codAzi);
            if (dtArticoli == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same checks as Offerte_DistinctArticoli, with the rows coming from DB.movoff.GetRighe
        /// for the given document key and version.
        /// </summary>
        public bool Offerta_Righe(string codditt, string tipork, int anno, string serie, int numero, int versione, out DataTable dtRighe, out string msgErrore)
        {
            dtRighe = new DataTable();
            msgErrore = string.Empty;
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtRighe = DB.movoff.GetRighe(codditt, tipork, anno, serie, numero, versione, codAzi);
            if (dtRighe == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }
    }
}
