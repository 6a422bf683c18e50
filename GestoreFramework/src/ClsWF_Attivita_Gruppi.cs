/*
 * Converts between DB.WF_Attivita_Gruppi records and in-memory objects that pair an activity code
 * with a group code, a permission flag and a group description. Reads call a DB lookup and turn
 * each record into an object through GetDB. Writes build a fresh record with ValorizzaRecordByDB
 * and call that record's Insert, Update or Delete. Each method catches its own exceptions, reports
 * them through GeneraErrore, and returns -1, false or null instead of throwing. The collection
 * class converts every item and saves them all for one activity in a single call.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsWF_Attivita_Gruppi : Cls_Base
    {
        /// <summary>
        /// Set by the caller and shared by every static method here as the sender given to
        /// GeneraErrore, since static methods have no instance sender.
        /// </summary>
        public static object senderStatico; //Permette la gestione dei messaggi statica
        /// <summary>
        /// Joined with each method name by GetChiamante to label where a reported error came from.
        /// </summary>
        private const string NomeClasse = "ClsWF_Attivita_Gruppi";

        #region CostruttoreUno
        public ClsWF_Attivita_Gruppi()
            : base() { }

        public ClsWF_Attivita_Gruppi(object senderPerGestore) : base(senderPerGestore) { }


        #endregion

        #region attributi
        /// <summary>
        /// Holds -1 when the stored record had no activity code (see GetDB).
        /// </summary>
        public int wmc_codice
        {
            set { _wmc_codice = value; }
            get { return _wmc_codice; }
        }

        public string CodGruppo
        {
            set { _CodGruppo = value; }
            get { return _CodGruppo; }
        }

        /// <summary>
        /// Stored in the database as "S" for true and "N" for false.
        /// </summary>
        public bool Permesso
        {
            set { _Permesso = value; }
            get { return _Permesso; }
        }

        public string GruppoDescrizione
        {
            set { _GruppoDescrizione = value; }
            get { return _GruppoDescrizione; }
        }

        #endregion

        #region attributi privati
        int _wmc_codice;

        string _CodGruppo;

        bool _Permesso;

        string _GruppoDescrizione = "";
        #endregion


        #region Metodi pubblici

        /// <summary>
        /// Builds a new object with the parameterless constructor, so the result carries no
        /// per-instance sender for later error reports.
        /// </summary>
        public static ClsWF_Attivita_Gruppi GetDB(DB.WF_Attivita_Gruppi db)
        {
            string Metodo = "GetDB";

            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                ClsWF_Attivita_Gruppi rec = new ClsWF_Attivita_Gruppi();

                rec.CodGruppo = db.CodGruppo;
                // A missing activity code becomes -1, and ValorizzaRecordByDB writes that -1 back
                // unchanged rather than as null.
                if (db.wmc_codice.HasValue)
                    rec.wmc_codice = db.wmc_codice.Value;
                else
                    rec.wmc_codice = -1;
                // Only an exact "S" gives true; "N", null or any other text gives false.
                rec.Permesso = db.Permesso == "S";
                rec.GruppoDescrizione = db.GruppoDescrizione;
                return rec;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString());
                return null;
            }

        }

        /// <summary>
        /// Copies the current properties into a new DB record, which Insert, Update, Delete and the
        /// collection's SaveCollection then act on.
        /// </summary>
        public DB.WF_Attivita_Gruppi ValorizzaRecordByDB()
        {
            string Metodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Attivita_Gruppi rec = new DB.WF_Attivita_Gruppi();


                rec.CodGruppo = this.CodGruppo;
                rec.wmc_codice = this.wmc_codice;
                // Inverse of the mapping in GetDB, e.g. true is written as "S".
                rec.Permesso = this.Permesso ? "S" : "N";
                rec.GruppoDescrizione = this.GruppoDescrizione;
                return rec;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return null;
            }
        }

        //Metodi di validazione per l'operazione corrente
        private bool Valida() { return true; }
        private bool ValidaCancellazione() { return true; }

        /// <summary>
        /// Returns whatever the DB record's Insert returns, or -1 when validation fails or an
        /// exception is caught.
        /// </summary>
        public int Insert()
        {
            string Metodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (!Valida())
                    return -1;

                DB.WF_Attivita_Gruppi rec = ValorizzaRecordByDB();

                return rec.Insert();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return -1;
            }
        }

        /// <summary>
        /// Unlike the other overload, this one does not call GeneraErrore; the caller reads the
        /// failure text from strError. It returns true once rec.Update finishes, whatever that call
        /// returns.
        /// </summary>
        public bool Update(ref string strError)
        {
            string Metodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (!Valida())
                    return false;

                DB.WF_Attivita_Gruppi rec = ValorizzaRecordByDB();
                rec.Update();
                return true;
            }
            catch (Exception Err)
            {
                // Appended with +=, so text already in strError is kept and several failures
                // accumulate.
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + Err.Message;
                return false;
            }
        }
        /// <summary>
        /// Returns the DB record's Update result, or -1 on failed validation or an exception.
        /// </summary>
        public int Update()
        {
            string Metodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (!Valida())
                    return -1;

                DB.WF_Attivita_Gruppi rec = ValorizzaRecordByDB();

                return rec.Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return -1;
            }
        }


        /// <summary>
        /// Deletes the row that matches the key fields copied from this object; -1 means validation
        /// refused or an exception occurred.
        /// </summary>
        public int Delete()
        {
            string Metodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (ValidaCancellazione())
                {
                    DB.WF_Attivita_Gruppi rec = ValorizzaRecordByDB();
                    return rec.Delete();
                }
                else
                    return -1;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return -1;
            }
        }


        /// <summary>
        /// Both key parts are passed through untyped to the DB lookup; a missing row gives null,
        /// the same as an error.
        /// </summary>
        public static ClsWF_Attivita_Gruppi GetByPk(object CodiceAttivita, object CodiceGruppo)
        {
            string Metodo = "GetByPK";

            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Attivita_Gruppi rec = DB.WF_Attivita_Gruppi.GetByPk(CodiceAttivita, CodiceGruppo); 
                if (rec != null)
                    return GetDB(rec);
                else
                    return null;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString());
                return null;
            }
        }

        /// <summary>
        /// Returns null when the DB lookup returns null or throws, but an empty collection when it
        /// finds no rows.
        /// </summary>
        public static ClsWF_Attivita_Gruppi_Collection GetByAttivita(object CodiceAttivita)
        {
            string Metodo = "GetByAttivita";
            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Attivita_Gruppi_Collection recDB = DB.WF_Attivita_Gruppi.GetAllCollection_ByAttivita(CodiceAttivita);
                ClsWF_Attivita_Gruppi_Collection rec = new ClsWF_Attivita_Gruppi_Collection();

                if (recDB != null)
                {
                    foreach (DB.WF_Attivita_Gruppi r in recDB)
                        rec.Add(GetDB(r));
                }
                else
                    return null;
                return rec;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString());
                return null;
            }
        }
        #endregion
    }

    //**********************************
    //* CLASSE CLSWF_ATTIVITA_GRUPPI_COLLECTION
    //************************************
    [Serializable]
    public class ClsWF_Attivita_Gruppi_Collection : List<ClsWF_Attivita_Gruppi>
    {
        #region attributi
        int _totaleRighePerPaginazione;

        /// <summary>
        /// Kept beside the list items for paging; nothing in this collection sets it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

        /// <summary>
        /// Converts every item to a DB record and passes the whole set to the DB collection's
        /// SaveCollection with idAttivita. err is cleared first, so on success it is empty, and on
        /// an exception it holds the full exception text with false returned.
        /// </summary>
        public bool SaveCollection(int idAttivita, out string err)
        {
            err = "";
            try
            {
                DB.WF_Attivita_Gruppi_Collection coll = new DB.WF_Attivita_Gruppi_Collection();
                foreach (ClsWF_Attivita_Gruppi g in this)
                {
                    DB.WF_Attivita_Gruppi recDb = g.ValorizzaRecordByDB();
                    coll.Add(recDb); 
                }

                coll.SaveCollection(idAttivita);

                return true;
            }
            catch (Exception Err)
            {
                err = Err.ToString();
                return false;
            }
        }
    }

}
