/*
 * Converts between DB.WF_Email records and objects holding an email code, a Testo and a Corpo. It
 * follows the same pattern as the activity-group class. GetDB and GetByPk read records into
 * objects, and ValorizzaRecordByDB builds the record that Insert, Update and Delete act on. Errors
 * are caught in each method and reported through GeneraErrore, with static methods using
 * senderStatico. GetAll is the exception to null-on-failure: it always hands back a collection.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsWF_Email  : Cls_Base
    {
        /// <summary>
        /// Shared by every static method here as the sender for GeneraErrore, since those methods
        /// have no instance sender.
        /// </summary>
        public static object senderStatico; //Permette la gestione dei messaggi statica
        /// <summary>
        /// Used with each method name by GetChiamante to label the source of reported errors.
        /// </summary>
        private const string NomeClasse = "ClsWF_Email";


        #region CostruttoreUno
        public ClsWF_Email()
            : base() { }


        public ClsWF_Email(object senderPerGestore) : base (senderPerGestore) { }
        #endregion

        #region attributi
        public string wfe_CodiceEmail
        {
            set { _wfe_CodiceEmail = value; }
            get { return _wfe_CodiceEmail; }
        }


        public string Testo
        {
            set { _Testo = value; }
            get { return _Testo; }
        }

        public string Corpo
        {
            set { _Corpo = value; }
            get { return _Corpo; }
        }


        #endregion

        #region attributi privati
        string _wfe_CodiceEmail; 
        string _Testo; 
        string _Corpo; 
        #endregion


        #region Metodi pubblici

        /// <summary>
        /// Creates the object with the parameterless constructor and copies the three text fields
        /// one to one; returns null if copying throws.
        /// </summary>
        public static ClsWF_Email GetDB(DB.WF_Email db)
        {
            string Metodo = "GetDB";

            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                ClsWF_Email rec = new ClsWF_Email();

                rec.Corpo = db.Corpo;
                rec.Testo = db.Testo;
                rec.wfe_CodiceEmail = db.wfe_CodiceEmail;
                return rec;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString());
                return null;
            }

        }

        /// <summary>
        /// Copies the three fields into a new DB record; Insert, Update and Delete all go through
        /// this step before touching the database.
        /// </summary>
        public DB.WF_Email ValorizzaRecordByDB()
        {
            string Metodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Email rec = new DB.WF_Email();


                rec.Corpo = this.Corpo;
                rec.Testo = this.Testo;
                rec.wfe_CodiceEmail = this.wfe_CodiceEmail;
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
        /// Passes on the DB record's Insert result; -1 signals failed validation or a caught
        /// exception.
        /// </summary>
        public int Insert()
        {
            string Metodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (!Valida())
                    return -1;

                DB.WF_Email rec = ValorizzaRecordByDB();

                return rec.Insert();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return -1;
            }
        }

        /// <summary>
        /// Passes on the DB record's Update result, or -1 on failed validation or an exception.
        /// </summary>
        public int Update()
        {
            string Metodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (!Valida())
                    return -1;

                DB.WF_Email rec = ValorizzaRecordByDB();

                return rec.Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString());
                return -1;
            }
        }


        /// <summary>
        /// Deletes by the values copied from this object; returns -1 if validation refuses or an
        /// exception is caught.
        /// </summary>
        public int Delete()
        {
            string Metodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, Metodo);
            try
            {
                if (ValidaCancellazione())
                {
                    DB.WF_Email rec = ValorizzaRecordByDB();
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
        /// Returns null both when no record matches Codice and when the lookup throws, so callers
        /// cannot tell the two apart.
        /// </summary>
        public static ClsWF_Email GetByPk(object Codice)
        {
            string Metodo = "GetByPK";
            

            string Chiamante = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Email rec = DB.WF_Email.GetByPk(Codice); 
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
        /// The collection is created before the try block so the catch can return it. A null DB
        /// result gives an empty collection, and an exception mid-loop returns the items converted
        /// so far.
        /// </summary>
        public static ClsWF_Email_Collection GetAll()
        {
            string Metodo = "GetAll";

            string Chiamante = GetChiamante(NomeClasse, Metodo);
            ClsWF_Email_Collection recColl = new ClsWF_Email_Collection();
            try
            {
                DB.WF_Email_Collection recDb = DB.WF_Email.GetAllCollection();
                if (recDb != null)
                {
                    foreach(DB.WF_Email rec in recDb)
                        recColl.Add(GetDB(rec));  
                }
                return recColl;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString());
                return recColl;
            }
        }

        #endregion
    }

    //**********************************
    //* CLASSE CLSWF_EMAIL_COLLECTION
    //************************************
    [Serializable]
    public class ClsWF_Email_Collection : List<ClsWF_Email>
    {
        #region attributi
        /// <summary>
        /// Stored beside the list items for paging; nothing in this class sets it.
        /// </summary>
        int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }

}
