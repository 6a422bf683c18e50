/*
 * Maps rows of a company-link table between DittaBed, AziendaBusiness and DittaBusiness to and
 * from ClsBusDitte objects. The static finders and the instance GetAllCollection read DB.BUS_Ditte
 * records and turn each one into a ClsBusDitte through GetBUS_DitteGestitiByDB. Insert, Update and
 * Delete go the other way, building a fresh DB.BUS_Ditte from the current three key fields through
 * ValorizzaRecordBUS_DitteByDB. Every method catches its own exceptions, reports them through
 * ClsGestioneMessaggi and returns null, false or 0, so callers must check the return value instead
 * of expecting an exception.
 */
using System;
using System.Data.SqlClient;
using Utility;
using System.Collections.Generic;
using System.Xml.Serialization;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsBusDitte : Cls_Base
    {
        private const string NomeClasse = "ClsBusDitte";
        /// <summary>
        /// Sender passed to the message handler by the static methods, which have no instance and
        /// so cannot use senderPerGestore; it starts as null.
        /// </summary>
        private static Object senderStatico = null;

        #region "[Collection]"
        /// <summary>
        /// List of ClsBusDitte returned by the read methods, with a paging row total carried
        /// alongside the items.
        /// </summary>
        [Serializable()]
        public class BUS_Ditte_Collection : List<ClsBusDitte>
        {
            /// <summary>
            /// Total row count meant for paging; the methods in this class never set it, so it
            /// stays 0 on the collections they return.
            /// </summary>
            private int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }

        }
        #endregion

        #region "Costruttori"
        public ClsBusDitte()
        {
        }


        public ClsBusDitte(Object sender)
            : base(sender)
        {
        }


        #endregion

        #region "[Proprietà]"
        /// <summary>
        /// Mettere in questo campo setter e getter solo se il campo deve andare su database
        /// </summary>
        private string dittaBed;
        /// <summary>
        /// The two description fields are display-only: ValorizzaRecordBUS_DitteByDB does not copy
        /// them into the DB record, and among the readers only GetByPKAziendaBusiness fills them.
        /// </summary>
        private string descrizioneDittaBed;
        private string aziendaBusiness;
        private string dittaBusiness;
        private string descrizioneDittaBusiness;

        public string DittaBed
        {
            get { return dittaBed; }
            set
            {
                dittaBed = value;
            }
        }
        public string DescrizioneDittaBed
        {
            get { return descrizioneDittaBed; }
            set
            {
                descrizioneDittaBed = value;
            }
        }

        public string AziendaBusiness
        {
            get { return aziendaBusiness; }
            set
            {
                aziendaBusiness = value;
            }
        }

        public string DittaBusiness
        {
            get { return dittaBusiness; }
            set
            {
                dittaBusiness = value;
            }
        }

        public string DescrizioneDittaBusiness
        {
            get { return descrizioneDittaBusiness; }
            set
            {
                descrizioneDittaBusiness = value;
            }
        }
        #endregion

        #region Metodi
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

                // The checks run in order azienda, ditta business, ditta bed, and the first
                // failure reports its message and returns false, so each call gives at most one
                // message; e.g. AziendaBusiness "A" with DittaBusiness "" stops at the second
                // check and DittaBed is not looked at. The string == operator handles null, so
                // evaluating both sides with | cannot throw.
                if (aziendaBusiness == null | aziendaBusiness == String.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, "Il nome azienda non può essere nullo.", ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }
                if (dittaBusiness == null | dittaBusiness == String.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, "La ditta business non può essere nullo.", ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }
                if (dittaBed == null | dittaBed == String.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, "La ditta non può essere nullo.", ClsStrutture.enumTipoErrore.Errore);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // Any unexpected error is reported in full and counts as invalid data.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return false;
            }

        }


        /// <summary>
        /// ritorna la collection di tutti i record
        /// </summary>
        /// <returns></returns>
        public BUS_Ditte_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Each DB record becomes a ClsBusDitte with only the three key fields set; if
                // anything throws, including the read itself, the error is reported and null is
                // returned rather than a partial list.
                DB.BUS_Ditte_Collection colDB = DB.BUS_Ditte.GetAllCollection();
                BUS_Ditte_Collection col = new BUS_Ditte_Collection();
                foreach (DB.BUS_Ditte recordDB in colDB)
                {
                    col.Add(GetBUS_DitteGestitiByDB(recordDB));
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
        /// ritorna la collection ordinata per azienda e ditta business
        /// </summary>
        /// <returns></returns>
        public static BUS_Ditte_Collection GetAllCollectionSorted()
        {
            string nomeMetodo = "GetAllCollection";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // The sort string lists the columns in order, so rows are grouped by
                // AziendaBusiness and then ordered by DittaBusiness inside each group.
                DB.BUS_Ditte_Collection colDB = DB.BUS_Ditte.GetAllCollection_Ord("AziendaBusiness,DittaBusiness");
                BUS_Ditte_Collection col = new BUS_Ditte_Collection();
                foreach (DB.BUS_Ditte recordDB in colDB)
                {
                    col.Add(GetBUS_DitteGestitiByDB(recordDB));
                }
                return col;
            }
            catch (Exception ex)
            {
                // Null is passed as the sender here, not senderStatico.
                ClsGestioneMessaggi.GeneraErrore(null, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// ritorna la collection di tutti i record data la PK
        /// </summary>
        /// <returns></returns>
        public static BUS_Ditte_Collection GetByPKAziendaBusiness(Object par_AziendaBusiness)
        {
            string nomeMetodo = "GetByPKAziendaBusiness";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // A null result from the DB layer yields an empty collection, not null; null is
                // returned only after an error.
                DB.BUS_Ditte_Collection colDB = DB.BUS_Ditte.GetByPkAziendaBusiness(par_AziendaBusiness);
                BUS_Ditte_Collection col = new BUS_Ditte_Collection();
                // One ClsDitte instance is reused for every DittaBed description lookup in the
                // loop.
                ClsDitte clsDitte = new ClsDitte();
                if (colDB != null)
                {
                    foreach (DB.BUS_Ditte recordDB in colDB)
                    {
                        // The tabanaz lookup takes DittaBusiness first and AziendaBusiness second.
                        DB.tabanaz ta = DB.tabanaz.GetByPk(recordDB.DittaBusiness, recordDB.AziendaBusiness);
                        ClsBusDitte bus = GetBUS_DitteGestitiByDB(recordDB);
                        // The bed description is read before the tabanaz check, so the ClsDitte
                        // lookup runs even for records that end up left out.
                        bus.DescrizioneDittaBed = clsDitte.GetByPK(recordDB.DittaBed).Descrizione;
                        // Only records that have a matching tabanaz row are added, so the result
                        // can hold fewer items than the DB returned; tb_azrags1 becomes the
                        // business description.
                        if (ta != null)
                        {
                            bus.DescrizioneDittaBusiness = ta.tb_azrags1;
                            col.Add(bus);
                        }
                    }
                }
                return col;
            }
            catch
            {
                // The exception is not inspected: a fixed call-error code is reported as a Warning
                // with an empty argument list, and any records already gathered are discarded.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsBusDitte.senderStatico, stcMethodName, clsErrori.enumTipoErrore.ErroreChiamataMetodo, ClsStrutture.enumTipoErrore.Warning, new string[0]);
                return null;
            }
        }


        /// <summary>
        /// Torna il record specificato
        /// </summary>
        /// <param name="par_DittaBusiness"></param>
        /// <param name="par_AziendaBusiness"></param>
        /// <returns></returns>
        public static ClsBusDitte GetByDittaBusiness(Object par_DittaBusiness, Object par_AziendaBusiness)
        {
            string nomeMetodo = "GetByDittaBusiness";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Returns null both when no record matches and after an error, so callers cannot
                // tell the two apart from the result alone.
                DB.BUS_Ditte recordDB = DB.BUS_Ditte.GetByDittaBusiness(par_DittaBusiness, par_AziendaBusiness);

                if (recordDB != null)
                {
                    return GetBUS_DitteGestitiByDB(recordDB);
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
        /// torna il record specificato
        /// </summary>
        /// <param name="par_DittaBed"></param>
        /// <returns></returns>
        public static ClsBusDitte GetByDittaBed(Object par_DittaBed)
        {
            string nomeMetodo = "GetByDittaBed";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Same null-for-missing and null-for-error contract as GetByDittaBusiness, keyed
                // on DittaBed alone.
                DB.BUS_Ditte recordDB = DB.BUS_Ditte.GetByDittaBed(par_DittaBed);

                if (recordDB != null)
                {
                    return GetBUS_DitteGestitiByDB(recordDB);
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
        /// torna il record specificato
        /// </summary>
        /// <param name="par_DittaBed"></param>
        /// <param name="par_AziendaBusiness"></param>
        /// <param name="par_DittaBusines"></param>
        /// <returns></returns>
        public static ClsBusDitte GetByPK(Object par_DittaBed, Object par_AziendaBusiness, Object par_DittaBusines)
        {
            string nomeMetodo = "GetByPK";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Key order is DittaBed, AziendaBusiness, DittaBusiness, matching
                // DB.BUS_Ditte.GetByPk.
                DB.BUS_Ditte recordDB = DB.BUS_Ditte.GetByPk(par_DittaBed, par_AziendaBusiness, par_DittaBusines);

                if (recordDB != null)
                {
                    return GetBUS_DitteGestitiByDB(recordDB);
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
        /// Inserire qui tutti i campi da inserire nel database
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                // Writes the three key fields as they are now; the result is the DB layer's return
                // value, or 0 after an error.
                return ValorizzaRecordBUS_DitteByDB().Insert();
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
                // The record is built before validation, but when ValidaDati fails it is dropped
                // and 0 is returned with no database call; ValidaDati has already reported the
                // reason.
                DB.BUS_Ditte record = ValorizzaRecordBUS_DitteByDB();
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
                // The record to delete is identified by the current DittaBed, AziendaBusiness and
                // DittaBusiness; 0 is returned after an error.
                return ValorizzaRecordBUS_DitteByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Copies only AziendaBusiness, DittaBusiness and DittaBed; the descriptions stay null.
        /// Setting the dittaBusiness field directly has the same effect as its property, since the
        /// setter only assigns.
        /// </summary>
        private static ClsBusDitte GetBUS_DitteGestitiByDB(DB.BUS_Ditte tipiBUS_DitteDB)
        {
            string nomeMetodo = "GetBUS_DitteGestitiByDB";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsBusDitte tipiBUS_DitteGestito = new ClsBusDitte();
                tipiBUS_DitteGestito.AziendaBusiness = tipiBUS_DitteDB.AziendaBusiness;
                tipiBUS_DitteGestito.dittaBusiness = tipiBUS_DitteDB.DittaBusiness;
                tipiBUS_DitteGestito.DittaBed = tipiBUS_DitteDB.DittaBed;
                return tipiBUS_DitteGestito;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, stcMethodName, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        /// <summary>
        /// Builds a new DB record from the instance's key fields on every call, so later changes to
        /// this object do not affect a record already built.
        /// </summary>
        private DB.BUS_Ditte ValorizzaRecordBUS_DitteByDB()
        {
            string nomeMetodo = "ValorizzaRecordBUS_DitteByDB";
            string stcMethodName = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                DB.BUS_Ditte record = new DB.BUS_Ditte();
                record.DittaBed = this.DittaBed;
                record.AziendaBusiness = this.AziendaBusiness;
                record.DittaBusiness = this.DittaBusiness;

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
