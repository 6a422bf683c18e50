/*
 * Holds the GDPR settings row and maps it to and from DB.GDPR_Parametri, where the three booleans
 * are stored as "S" or "N" strings and the integer settings as nullable numbers. Insert assigns ID
 * as the current maximum plus one, then writes a record built by ValorizzaRecord. Update and
 * Delete send a record rebuilt from the current properties. GetAllCollection maps every row. Get
 * maps only the record from GetFirst and returns null both when there is none and when an
 * exception is caught.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsGDPR_Parametri : Cls_Base
    {

        #region Variabili Locali

        /// <summary>
        /// Passed with each method name to GetChiamante.
        /// </summary>
        private const string NomeClasse = "ClsGDPR_Parametri";

        private int _ID;
        /// <summary>
        /// Starts as "", but ValorizzaClasseByDB copies the column as-is, so a read object can hold
        /// null here.
        /// </summary>
        private string _PathCestinoCondiviso = "";
        private bool _ModuloGDPR;
        private bool _PasswordStrong;
        private int _LunghezzaMinimaPassword;
        private int _GiorniScadenzaPassword;
        private int _NumeroPasswordUsate;
        private bool _SchedulazioniCriptate;
        /// <summary>
        /// ClsGDPR_Log.InsertLogChiudi reads the same column: 1 logs logouts of administrators
        /// only, 2 logs them for every user, and any other value logs none.
        /// </summary>
        private int _TipologiaLogAccessi;
        private int _GiorniMaxNoLogin;



        #endregion




        #region Costruttori


        public ClsGDPR_Parametri()
            : base() { }

        public ClsGDPR_Parametri(Object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region Proprietà Pubbliche

        public int ID { get { return _ID; } set { _ID = value; } }

        public bool ModuloGDPR { get { return _ModuloGDPR; } set { _ModuloGDPR = value; } }

        public bool PasswordStrong { get { return _PasswordStrong; } set { _PasswordStrong = value; } }

        public int LunghezzaMinimaPassword { get { return _LunghezzaMinimaPassword; } set { _LunghezzaMinimaPassword = value; } }

        public int GiorniScadenzaPassword { get { return _GiorniScadenzaPassword; } set { _GiorniScadenzaPassword = value; } }

        public int NumeroPasswordUsate { get { return _NumeroPasswordUsate; } set { _NumeroPasswordUsate = value; } }

        public bool SchedulazioniCriptate { get { return _SchedulazioniCriptate; } set { _SchedulazioniCriptate = value; } }

        public int TipologiaLogAccessi { get { return _TipologiaLogAccessi; } set { _TipologiaLogAccessi = value; } }

        public string PathCestinoCondiviso { get { return _PathCestinoCondiviso; } set { _PathCestinoCondiviso = value; } }

        public int GiorniMaxNoLogin { get { return _GiorniMaxNoLogin; } set { _GiorniMaxNoLogin = value; } }
        #endregion



        #region Metodi Privati

        /// <summary>
        /// Restituisce un Record sul quale invocare le azioni
        /// </summary>
        /// <returns></returns>
        private DB.GDPR_Parametri ValorizzaRecord()
        {
            // Booleans become "S" for true and "N" for false. Integers are written directly, so an
            // unset setting is written as 0 rather than left empty.
            return new DB.GDPR_Parametri
            {
                ID = this.ID,
                ModuloGDPR = ModuloGDPR ? "S" : "N",
                PasswordStrong = PasswordStrong ? "S" : "N",
                LunghezzaMinimaPassword = LunghezzaMinimaPassword,
                GiorniScadenzaPassword = GiorniScadenzaPassword,
                NumeroPasswordUsate = NumeroPasswordUsate,
                SchedulazioniCriptate = SchedulazioniCriptate ? "S" : "N",
                TipologiaLogAccessi = TipologiaLogAccessi,
                PathCestinoCondiviso = PathCestinoCondiviso,
                GiorniMaxNoLogin = this.GiorniMaxNoLogin
            };
        }

        /// <summary>
        /// Only an exact "S" reads as true; "N", null, lower-case "s" or any other text read as
        /// false. Integer columns with no value leave 0, so a null GiorniMaxNoLogin becomes 0.
        /// </summary>
        private static ClsGDPR_Parametri ValorizzaClasseByDB(DB.GDPR_Parametri objDb)
        {
            ClsGDPR_Parametri objADM = new ClsGDPR_Parametri();

            if (objDb.ID.HasValue) objADM.ID = objDb.ID.Value;

            objADM.ModuloGDPR = objDb.ModuloGDPR == "S" ? true : false;
            objADM.PasswordStrong = objDb.PasswordStrong == "S" ? true : false;
            if (objDb.LunghezzaMinimaPassword.HasValue) objADM.LunghezzaMinimaPassword = objDb.LunghezzaMinimaPassword.Value;
            if (objDb.GiorniScadenzaPassword.HasValue) objADM.GiorniScadenzaPassword = objDb.GiorniScadenzaPassword.Value;
            if (objDb.NumeroPasswordUsate.HasValue) objADM.NumeroPasswordUsate = objDb.NumeroPasswordUsate.Value;
            objADM.SchedulazioniCriptate = objDb.SchedulazioniCriptate == "S" ? true : false;
            if (objDb.TipologiaLogAccessi.HasValue) objADM.TipologiaLogAccessi = objDb.TipologiaLogAccessi.Value;
            objADM.PathCestinoCondiviso = objDb.PathCestinoCondiviso;
            if (objDb.GiorniMaxNoLogin.HasValue) objADM.GiorniMaxNoLogin = objDb.GiorniMaxNoLogin.Value;
            return objADM;
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Inserisce un nuovo Record
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Insert(ref string erroreRet)
        {
            string methodName = "Insert";
            GetChiamante(NomeClasse, methodName);
            try
            {
                // The ID must be set before ValorizzaRecord runs so the new record carries it; a
                // maximum of 3 gives ID 4.
                ID = DB.GDPR_Parametri.GetMax() + 1;

                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }




        /// <summary>
        /// Aggiorna un record
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Update(ref string erroreRet)
        {
            string methodName = "Update";
            GetChiamante(NomeClasse, methodName);
            try
            {
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                // Unlike Insert and Delete, the exception text is returned without a prefix.
                erroreRet = ex.ToString();
                return false;
            }
        }




        /// <summary>
        /// Cancella il record sul quale è stato invocato il metodo
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Delete(ref string erroreRet)
        {
            string methodName = "Delete";
            GetChiamante(NomeClasse, methodName);
            try
            {
                // The record is built from current properties, so ID and the other values must
                // match the row to remove.
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }


        /// <summary>
        /// Returns an empty collection when the DB call yields null, and null only after an
        /// exception reported through GeneraErrore.
        /// </summary>
        public static ClsGDPR_Parametri_Collection GetAllCollection()
        {
            string methodName = "GetAllCollection";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                DB.GDPR_Parametri_Collection objDbCollection = DB.GDPR_Parametri.GetAllCollection();

                ClsGDPR_Parametri_Collection objBLLCollection = new ClsGDPR_Parametri_Collection();
                if (objDbCollection != null)
                {
                    foreach (DB.GDPR_Parametri objDB in objDbCollection)
                    {
                        objBLLCollection.Add(ValorizzaClasseByDB(objDB));
                    }
                }
                return objBLLCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, nomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }


        /// <summary>
        /// Returns a single settings object, or null. Callers cannot tell "no row" from "error" by
        /// the result; only the error path calls GeneraErrore.
        /// </summary>
        public static ClsGDPR_Parametri Get()
        {
            string methodName = "Get";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                // GetFirst returns one record, not a collection; only that record is mapped.
                DB.GDPR_Parametri objDbCollection = DB.GDPR_Parametri.GetFirst();

                ClsGDPR_Parametri objBLLCollection = new ClsGDPR_Parametri();
                if (objDbCollection != null)
                {
                    return ValorizzaClasseByDB(objDbCollection);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, nomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        #endregion



    }



    #region Collezione
    /// <summary>
    /// TotaleRighePerPaginazione is not set by GetAllCollection, so it stays 0 unless the caller
    /// sets it.
    /// </summary>
    [Serializable]
    public class ClsGDPR_Parametri_Collection : List<ClsGDPR_Parametri>
    {
        public ClsGDPR_Parametri_Collection()
            : base()
        {
        }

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
