/*
 * Reads prima nota data from DB.prinot by company code, registration date and registration number,
 * after checking ClsFramework for a business company code. The table and type lookups fail only
 * when the DB layer returns null, pass results and errors through ref parameters, and leave
 * msgErrore unchanged on success. GetLeadsPrimaNota chooses between two sources. If
 * DB.prinot.GetContoDestFromFattura finds a row, the lead comes from ClsLeads.GetLeadsFromClieForn
 * for that conto and coddest, but only when the first prima nota row has the same conto. Otherwise
 * the leads come straight from DB.leads.GetLeadsFromPriNot.
 */
using System;
using System.Collections.Generic;
using System.Data;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsPrinot : Cls_Base
    {
        #region Costanti
        private const string NomeClasse = "ClsPrinot";
        private static object senderStatico = null;
        #endregion

        #region Costruttori
        public ClsPrinot()
        {
        }
        public ClsPrinot(object sender)
            : base(sender)
        {
        }
        #endregion

        #region Classi Collection
        /// <summary>
        /// Paging list of ClsPrinot, with a row total that stays 0 unless set by the caller.
        /// </summary>
        [Serializable]
        public class ClsPrinot_Collection : System.Collections.Generic.List<ClsPrinot>
        {
            private int _totaleRighePerPaginazione;
            public ClsPrinot_Collection()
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
        /// dtPrimaNota is replaced only after the company check passes. On that early exit the
        /// caller's table is left as passed in.
        /// </summary>
        public bool SerieRegistroPrimaNota(string codditt, DateTime dataReg, int numReg, ref DataTable dtPrimaNota, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            // The result may be null, in which case the ref table becomes null as well as the
            // method returning false.
            dtPrimaNota = DB.prinot.GetSerieRegistroPrimaNota(codditt, dataReg, numReg,  codAzi);
            if (dtPrimaNota == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Same shape as SerieRegistroPrimaNota, filling dtClientiFornitori from
        /// DB.prinot.GetClientiFornitori. Every failure in this class reuses one not-found text.
        /// </summary>
        public bool PrimaNota_GetClientiFornitori(string codditt, DateTime dataReg, int numReg, ref DataTable dtClientiFornitori, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtClientiFornitori = DB.prinot.GetClientiFornitori(codditt, dataReg, numReg, codAzi);
            if (dtClientiFornitori == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// The type is the pn_causale of the first row from PrinotGetPrimaRiga, converted to text.
        /// tipoOggetto is written only on success.
        /// </summary>
        public bool TipologiaOggettoPrimaNota(string codditt, DateTime dataReg, int numReg, ref string tipoOggetto, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            DB.prinot rigaPrimaNota = DB.prinot.PrinotGetPrimaRiga(codditt, dataReg, numReg, codAzi);
            if (rigaPrimaNota == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            tipoOggetto = rigaPrimaNota.pn_causale.ToString();
            return true;
        }

        /// <summary>
        /// Same contract as PrimaNota_GetStructTable, but the table comes from
        /// GetStructTablePrimaNotaLinkDiff.
        /// </summary>
        public bool PrimaNota_GetStructTableLinkDiff(string codditt, DateTime dataReg, int numReg, ref DataTable dtStructTable, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtStructTable = DB.prinot.GetStructTablePrimaNotaLinkDiff(codditt, dataReg, numReg, codAzi);
            if (dtStructTable == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the DB.prinot.GetStructTablePrimaNota table. Zero rows still count as success
        /// here.
        /// </summary>
        public bool PrimaNota_GetStructTable(string codditt, DateTime dataReg, int numReg, ref DataTable dtStructTable, ref string msgErrore)
        {
            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }
            dtStructTable = DB.prinot.GetStructTablePrimaNota(codditt, dataReg, numReg, codAzi);
            if (dtStructTable == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, in fase di ricerca tipo oggetto, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Always returns a list, possibly empty. It returns false only when there is no business
        /// company code or when GetLeadsFromClieForn fails. The first branch adds at most one lead,
        /// and the second branch adds one per row.
        /// </summary>
        public bool GetLeadsPrimaNota(string codditt, DateTime dataReg, int numReg, out List<int> ltLeads, ref string msgErrore)
        {
            ltLeads = new List<int>();

            string codAzi = ClsFramework.AziendaBusiness;
            if (codAzi == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            // All three start at 0. conto and coddest are overwritten from the first row when one
            // exists, and codlead is filled by GetLeadsFromClieForn.
            int conto = 0, coddest = 0, codlead = 0;
 
            DataTable dtConto = DB.prinot.GetContoDestFromFattura(codditt, dataReg, numReg, codAzi);
            // A null or empty table sends control to the else branch. Only the first row is read,
            // even when more come back.
            if (dtConto != null && dtConto.Rows.Count > 0)
            {
                // Both columns must hold values convertible to int. Convert.ToInt32 throws on
                // DBNull, and nothing here catches it.
                conto = Convert.ToInt32(dtConto.Rows[0]["tm_conto"]);
                coddest = Convert.ToInt32(dtConto.Rows[0]["tm_coddest"]);

                DB.prinot rigaPrimaNota = DB.prinot.PrinotGetPrimaRiga(codditt, dataReg, numReg, codAzi);
                // Trace: tm_conto 1200 and a first prima nota row with NN_pn_conto 1200 add one
                // lead. If that row has 4000, or no row comes back, nothing is added and the
                // method still returns true with an empty list.
                if (rigaPrimaNota != null && rigaPrimaNota.NN_pn_conto == conto)
                {
                    ClsLeads myLead = new ClsLeads();
                    // On failure the method returns false with msgErrore as set by
                    // GetLeadsFromClieForn, and ltLeads stays empty.
                    if (!myLead.GetLeadsFromClieForn(codditt, conto, coddest, ref codlead, ref msgErrore))
                        return false;
                    ltLeads.Add(codlead);
                }
            }
            else
            {
                // Each row contributes its le_codlead in table order, duplicates included. A null
                // table leaves the list empty and still returns true.
                DataTable dtLeads = DB.leads.GetLeadsFromPriNot(codditt, dataReg, numReg, codAzi);
                if (dtLeads != null)
                {
                    foreach (DataRow row in dtLeads.Rows)
                    {
                        ltLeads.Add(Convert.ToInt32(row["le_codlead"]));
                    }
                }
            }
            
            return true;
        }
        #endregion
    }
}
