/*
 * Maps rows that link a UtenteBed to a UtenteBusiness to and from ClsBusUtenti objects. The two
 * static finders and the instance GetAllCollection read DB.BUS_Utenti records and convert them
 * through GetBUS_UtenteGestitiByDB; Insert, Update and Delete build a fresh DB.BUS_Utenti from the
 * two current fields through ValorizzaRecordBUS_UtenteByDB. Update alone runs ValidaDati first.
 * Errors are caught in every method, reported through ClsGestioneMessaggi and turned into null,
 * false or 0.
 */
using System;
using System.Data.SqlClient;
using Utility;
using System.Collections.Generic;
using System.Xml.Serialization;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsBusUtenti : Cls_Base
    {
        private const string NomeClasse = "ClsBusUtenti";
        /// <summary>
        /// Sender used by the static methods when reporting errors; it starts as null.
        /// </summary>
        private static Object senderStatico = null;

        #region "[Collection]"
        /// <summary>
        /// List of ClsBusUtenti returned by GetAllCollection, with a paging total that nothing in
        /// this class sets.
        /// </summary>
        [Serializable()]
        public class BUS_Utenti_Collection : List<ClsBusUtenti>
        {
            private int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

        }
        #endregion

        #region "Costruttori"
        public ClsBusUtenti()
        {
        }


        public ClsBusUtenti(Object sender)
            : base(sender)
        {
        }


        #endregion

        #region "[Proprietà]"
        /// <summary>
        /// Mettere in questo campo setter e getter solo se il campo deve andare su database
        /// </summary>
        private string utenteBed;
        /// <summary>
        /// Both fields are written to the database: ValorizzaRecordBUS_UtenteByDB copies them into
        /// each record it builds.
        /// </summary>
        private string utenteBusiness;
        public string UtenteBed
        {
            get { return utenteBed; }
            set
            {
                utenteBed = value;
            }
        }

        public string UtenteBusiness
        {
            get { return utenteBusiness; }
            set
            {
                utenteBusiness = value;
            }
        }
        #endregion

        #region Metodi

        /// <summary>
        /// Torna il record specificato
        /// </summary>
        /// <param name="par_UtenteBusiness"></param>
        /// <returns></returns>
        public static ClsBusUtenti GetByUtenteBusiness(Object par_UtenteBusiness)
        {
            string nomeMetodo = "GetByUtenteBusiness";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // The business user value is looked up through the DB layer's
                // GetByUtenteGestionale; null comes back both when nothing matches and after an
                // error.
                DB.BUS_Utenti recordDB = DB.BUS_Utenti.GetByUtenteGestionale(par_UtenteBusiness);

                if (recordDB != null)
                {
                    return GetBUS_UtenteGestitiByDB(recordDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Torna il record specificato
        /// </summary>
        /// <param name="par_UtenteBed"></param>
        /// <returns></returns>
        public static ClsBusUtenti GetByUtenteBed(Object par_UtenteBed)
        {
            string nomeMetodo = "GetByUtenteBusiness";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Same contract as GetByUtenteBusiness, keyed on UtenteBed; the method name passed
                // for error reporting is the one set just above.
                DB.BUS_Utenti recordDB = DB.BUS_Utenti.GetByUtenteBed(par_UtenteBed);

                if (recordDB != null)
                {
                    return GetBUS_UtenteGestitiByDB(recordDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Questa funzione controlla i valori della classe prima di scriverli in tabella
        /// </summary>
        /// <returns></returns>
        public bool ValidaDati()
        {
            string nomeMetodo = "ValidaDati";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
               
                    // UtenteBed is checked before UtenteBusiness, and the first empty or null
                    // value reports its message and returns false, so at most one message is
                    // raised per call.
                    if (utenteBed == null | utenteBed == String.Empty)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, "Il nome utente non può essere nullo.", ClsStrutture.enumTipoErrore.Errore);
                        return false;
                    }
                    if ((utenteBusiness == null) | (utenteBusiness == String.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, "il nome utente  business può essere nullo.", ClsStrutture.enumTipoErrore.Errore);
                        return false;
                    }
                 
                return true;
            }
            catch (Exception ex)
            {
                // An unexpected error is reported and treated as invalid data.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return false;
            }

        }

        /// <summary>
        /// Sets the backing fields directly, which matches the property setters since they only
        /// assign.
        /// </summary>
        private static ClsBusUtenti GetBUS_UtenteGestitiByDB(DB.BUS_Utenti tipiBUS_UtenteDB)
        {
            string nomeMetodo = "GetBUS_UtenteGestitiByDB";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsBusUtenti tipiBUS_UtenteGestito = new ClsBusUtenti();
                tipiBUS_UtenteGestito.utenteBed = tipiBUS_UtenteDB.UtenteBed;
                tipiBUS_UtenteGestito.utenteBusiness = tipiBUS_UtenteDB.UtenteBusiness;

                return tipiBUS_UtenteGestito;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }


        /// <summary>
        /// ritorna la collection di tutti i record
        /// </summary>
        /// <returns></returns>
        public BUS_Utenti_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Each DB record is converted in turn; on any error the method reports it and
                // returns null instead of a partial collection.
                DB.BUS_Utenti_Collection colDB = DB.BUS_Utenti.GetAllCollection();
                BUS_Utenti_Collection col = new BUS_Utenti_Collection();
                foreach (DB.BUS_Utenti recordDB in colDB)
                {
                    col.Add(GetBUS_UtenteGestitiByDB(recordDB));
                }
                return col;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Inserire qui tutti i campi da inserire nel database
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Writes the current UtenteBed and UtenteBusiness; the DB layer's result is
                // returned, or 0 after an error.
                return ValorizzaRecordBUS_UtenteByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Inserire qui tutti i campi da aggiornare su database
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            string nomeMetodo = "Update";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // When ValidaDati fails, the built record is dropped and 0 is returned without
                // touching the database.
                DB.BUS_Utenti record = ValorizzaRecordBUS_UtenteByDB();
                if (ValidaDati())
                {
                    return record.Update();
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Inserire qui tutti i campi da cancellare su database
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // The record to delete is identified by the two current field values; 0 is
                // returned after an error.
                return ValorizzaRecordBUS_UtenteByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// A new record is built on each call, so it reflects the field values at that moment only.
        /// </summary>
        private DB.BUS_Utenti ValorizzaRecordBUS_UtenteByDB()
        {
            string nomeMetodo = "ValorizzaRecordBUS_UtenteByDB";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.BUS_Utenti record = new DB.BUS_Utenti();
                record.UtenteBed = this.utenteBed;
                record.UtenteBusiness = this.UtenteBusiness;

                return record;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        #endregion

    }
}
