/*
 * Answers lookups on a magazzino document identified by ditta, tipork, anno, serie and numero,
 * plus one lookup keyed by a registration date and number. Each method first requires
 * ClsFramework.AziendaBusiness to be non-empty, then queries DB.testmag in that company database
 * and returns a boolean, with results and a message in out parameters. There is no try/catch, so
 * exceptions from the DB layer reach the caller. Single-header lookups either read the record by
 * key or take the first row of the DataTable from GetByNotePrelievo.
 */
using System;
using System.Collections.Generic;
using System.Data;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsTestmag : Cls_Base
    {
        private const string NomeClasse = "ClsTestmag";
        private static Object senderStatico;

        #region Ctors
        public ClsTestmag()
        { }

        public ClsTestmag(Object sender)
            : base(sender)
        { }
        #endregion


        /// <summary>
        /// dt starts as an empty table, so callers get a non-null out value if the company check
        /// fails. After the query, dt is whatever the DB layer returned. Only null counts as
        /// failure, so an empty table still returns true.
        /// </summary>
        public bool PrimaNota_GetDocumentiDiMagazzino(string codditt, object par_dataReg, object par_numReg, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = DB.testmag.PrimaNota_GetDocumentiDiMagazzino(codditt, par_dataReg, par_numReg, aziendaBusiness);

            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        /// <summary>
        /// bNotePrelievo picks the source. When false, the header is read by key and its tm_conto
        /// is used. When true, tm_conto is taken from the first row returned by GetByNotePrelievo.
        /// If the row or the value is missing, conto stays -1 and the result is false.
        /// </summary>
        public bool DocMag_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int conto, out string msgErrore)
        {           
            msgErrore = string.Empty;
            conto = -1;
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }


            if (!bNotePrelievo)
            {
                DB.testmag clsColl = DB.testmag.GetByPk(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (clsColl == null)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                if (clsColl.tm_conto.HasValue)
                {
                    conto = clsColl.tm_conto.Value;
                    return true;
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }
            }
            else
            {
                // Here an empty table counts as not found, unlike in the methods that return a
                // DataTable.
                DataTable dt = DB.testmag.GetByNotePrelievo(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (dt == null || dt.Rows.Count ==0)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                // The value is converted through its string form, so 1234 becomes "1234" and then
                // 1234. A non-integer text would throw to the caller.
                if (dt.Rows[0]["tm_conto"] != null && dt.Rows[0]["tm_conto"] != DBNull.Value)
                {
                    conto = Convert.ToInt32(dt.Rows[0]["tm_conto"].ToString());
                    return true;
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }
            }
          

        }

        /// <summary>
        /// A missing destination is not an error. If the row exists but tm_coddest is absent,
        /// codDest is 0 and the result is true. False is returned only for a missing company
        /// database or a missing row.
        /// </summary>
        public bool DocMag_Destinazione(string codditt, string tipork, int anno, string serie, int numero, bool bNotePrelievo, out int codDest, out string msgErrore)
        {
            msgErrore = string.Empty;
            codDest = 0;
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }


            if (!bNotePrelievo)
            {
                DB.testmag clsColl = DB.testmag.GetByPk(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (clsColl == null)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                if (clsColl.tm_coddest.HasValue)
                {
                    codDest = clsColl.tm_coddest.Value;
                }
            }
            else
            {
                DataTable dt = DB.testmag.GetByNotePrelievo(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (dt == null || dt.Rows.Count == 0)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                if (dt.Rows[0]["tm_coddest"] != null && dt.Rows[0]["tm_coddest"] != DBNull.Value)
                {
                    codDest = Convert.ToInt32(dt.Rows[0]["tm_coddest"].ToString());
                    return true;
                }
                else
                {
                    codDest = 0;
                    return true;
                }
            }

            return true;

        }

        /// <summary>
        /// The path is chosen by tipork rather than by a flag: "W" uses GetByNotePrelievo, and any
        /// other type reads the header by key. Success requires tm_numregef. tm_datregef is
        /// optional; when it is absent, dataReg stays DateTime.MinValue and true is still returned.
        /// </summary>
        public bool DocMag_RiferimentiPN(string codditt, string tipork, int anno, string serie, int numero, out int connumeroRegto, out DateTime dataReg, out string msgErrore)
        {
            dataReg = new DateTime();
            msgErrore = string.Empty;
            connumeroRegto = -1;
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            if (tipork != "W")
            {
                DB.testmag clsColl = DB.testmag.GetByPk(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (clsColl == null)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                if (clsColl.tm_numregef.HasValue)
                {
                    connumeroRegto = clsColl.tm_numregef.Value;
                    if (clsColl.tm_datregef.HasValue)
                    {
                        dataReg = clsColl.tm_datregef.Value;
                    }
                    return true;
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }
            }
            else
            {

                DataTable dt = DB.testmag.GetByNotePrelievo(codditt, tipork, anno, serie, numero, aziendaBusiness);

                if (dt == null || dt.Rows.Count == 0)
                {
                    msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                    return false;
                }

                if (dt.Rows[0]["tm_numregef"] != null && dt.Rows[0]["tm_numregef"] != DBNull.Value)
                {
                    connumeroRegto = Convert.ToInt32(dt.Rows[0]["tm_numregef"].ToString());
                    if (dt.Rows[0]["tm_datregef"] != null && dt.Rows[0]["tm_datregef"] != DBNull.Value)
                    {
                        // Convert.ToDateTime takes the boxed column value directly, without the
                        // string round trip used for the numbers.
                        dataReg = Convert.ToDateTime(dt.Rows[0]["tm_datregef"]);
                    }
                    return true;
                }
                else
                {
                    msgErrore = "Nessun record trovato nel database del gestionale tramite i dati letti da barcode";
                    return false;
                }

            }
        }

        /// <summary>
        /// dt is the DB layer's table as returned. Only null is failure, so an empty result is
        /// success with no rows.
        /// </summary>
        public bool DocMag_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = DB.testmag.GetDistinctArticoli(codditt, tipork, anno, serie, numero, aziendaBusiness);

            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;


        }

        /// <summary>
        /// Same contract as DocMag_DistinctArticoli, but queries GetDistinctCommesse instead.
        /// </summary>
        public bool DocMag_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = DB.testmag.GetDistinctCommesse(codditt, tipork, anno, serie, numero, aziendaBusiness);

            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;


        }

        /// <summary>
        /// Same contract as DocMag_DistinctArticoli, but queries GetDistinctCentri instead.
        /// </summary>
        public bool DocMag_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, out DataTable dt, out string msgErrore)
        {
            msgErrore = string.Empty;
            dt = new DataTable();
            string aziendaBusiness = ClsFramework.AziendaBusiness;

            if (aziendaBusiness == string.Empty)
            {
                msgErrore = "Nessun azienda business associata alla ditta: " + ClsFramework.CodiceDitta;
                return false;
            }

            dt = DB.testmag.GetDistinctCentri(codditt, tipork, anno, serie, numero, aziendaBusiness);

            if (dt == null)
            {
                msgErrore = "Nessun record trovato nel database del gestionale, tramite i dati letti da barcode";
                return false;
            }

            return true;
        }

        #region Tipi Customs

        /// <summary>
        /// A nested list of ClsTestmag with a separately stored total-row figure that the list does
        /// not maintain itself.
        /// </summary>
        [Serializable()]
        public class ClsTestmag_Collection : List<ClsTestmag>
        {
            private int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get
                {
                    return _totaleRighePerPaginazione;
                }
                set
                {
                    _totaleRighePerPaginazione = value;
                }
            }
        }
        #endregion

    }
}
