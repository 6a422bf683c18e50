/*
 * Looks up order header records in the management database by their key fields and reads single
 * values from them: the account, the destination code, or account and job for a contract. Every
 * lookup first reads the business company from the static ClsFramework.AziendaBusiness and fails
 * with a message when it is empty, so that value must be set before these methods are called.
 * Results come back as a bool plus out values, with the reason for a false in msgErrore.
 */
using System;
using System.Collections.Generic;
using GestoreFramework;
using System.Data;
namespace GestoreFramework
{
    public class ClsTestord : Cls_Base
    {
        private const string NomeClasse = "ClsTestord";

        private static object senderStatico;

        /// <summary>
        /// Costruttore di ClsTestord 
        /// </summary>
        public ClsTestord()
            : base()
        {

        }

        /// <summary>
        /// Costruttore di ClsTestord
        /// </summary>
        /// <param name="sender">Istanza del Chiamante</param>
        public ClsTestord(object sender)
            : base(sender)
        {

        }

        /// <summary>
        /// Returns true only when GetByPk finds a row for the five key fields within the current
        /// business company. msgErrore is reset on entry, so a true result leaves it empty.
        /// </summary>
        public bool Ordini_ChekEsistenza(string codditt, string tipork, int anno, string serie, int numero, ref string msgErrore)
        {
            msgErrore = string.Empty;
            string Azienda = ClsFramework.AziendaBusiness;
            // Only an exact empty string stops here; a null company is handed on to the lookup.
            if (Azienda == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            DB.testord objTrovato = DB.testord.GetByPk(codditt, tipork, anno, serie, numero, Azienda);
            if (objTrovato == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// conto and commessa stay -1 whenever false is returned. Only the first row of the result
        /// is read, and both columns must be non-null for a true result.
        /// </summary>
        public bool CS_Contratti_ClienteFornitoreCommessa(string codditt, int numero, out int conto, out int commessa, ref string msgErrore)
        {
            msgErrore = string.Empty;
            conto = -1;
            commessa = -1;
            string Azienda = ClsFramework.AziendaBusiness;
            if (Azienda == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            DataTable dt = DB.testord.GetByPK_FOR_CS_Contratti(codditt, numero, Azienda);
            if (dt == null || dt.Rows.Count == 0)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            else
            {
                if (dt.Rows[0]["nnc_conto"] != null && dt.Rows[0]["nnc_conto"] != DBNull.Value)
                {
                    // The cell passes through ToString before conversion, so a cell holding 1001
                    // gives 1001, while non-numeric text throws out of this method, which has no
                    // catch.
                    conto = Convert.ToInt32(dt.Rows[0]["nnc_conto"].ToString());
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }
                if (dt.Rows[0]["nnc_commeca"] != null && dt.Rows[0]["nnc_commeca"] != DBNull.Value)
                {
                    commessa = Convert.ToInt32(dt.Rows[0]["nnc_commeca"].ToString());
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Same lookup as Ordini_ChekEsistenza, then td_conto is required: a record without an
        /// account returns false with conto still -1.
        /// </summary>
        public bool Ordini_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero, out int conto, ref string msgErrore)
        {
            msgErrore = string.Empty;
            conto = -1;
            string Azienda = ClsFramework.AziendaBusiness;
            if (Azienda == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            DB.testord objTrovato = DB.testord.GetByPk(codditt, tipork, anno, serie, numero, Azienda);
            if (objTrovato == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            if (objTrovato.td_conto != null)
            {
                conto = Convert.ToInt32(objTrovato.td_conto.Value);
            }
            else
            {
                msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Unlike the account lookup, a missing td_coddest is not an error: codDest stays 0 and the
        /// method still returns true, so callers cannot tell a zero code from no code.
        /// </summary>
        public bool Ordini_Destinazione(string codditt, string tipork, int anno, string serie, int numero, out int codDest, ref string msgErrore)
        {
            msgErrore = string.Empty;
            codDest = 0;
            string Azienda = ClsFramework.AziendaBusiness;
            if (Azienda == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            DB.testord objTrovato = DB.testord.GetByPk(codditt, tipork, anno, serie, numero, Azienda);
            if (objTrovato == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }
            if (objTrovato.td_coddest != null)
            {
                codDest = Convert.ToInt32(objTrovato.td_coddest.Value);
            }
            return true;
        }




        #region Collections

        /// <summary>
        /// List of ClsTestord carrying a page-total counter; the counter is only stored here and is
        /// not derived from Count.
        /// </summary>
        [Serializable]
        public class ClsTestord_Collection : List<ClsTestord>
        {
            int _totaleRighePerPaginazione = 0;
            public int TotaleRighePerPaginazione
            {
                set
                {
                    _totaleRighePerPaginazione = value;
                }
                get
                {
                    return _totaleRighePerPaginazione;
                }
            }
        }
        #endregion
    }
}
