/*
 * Maps between this business object and a DB.GDPR_ElencoPassword record holding an id, a login and
 * a password. Insert, Update and Delete each build a fresh record from the current fields and
 * report failure by filling a ref string. The static readers turn record collections into
 * ClsGDPR_ElencoPassword_Collection, and on failure they report through the message manager and
 * return null. Insert is the only method that chooses the id.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsGDPR_ElencoPassword : Cls_Base
    {
        private const string NomeClasse = "ClsGDPR_ElencoPassword";
        
        private int _Id = 0;
        private string _Login = "";
        private string _Password = "";

        public int Id { get { return _Id; } set { _Id = value; } }
        public string Login { get{ return _Login; } set{ _Login = value; } }
        public string Password { get{ return _Password; } set{ _Password = value; } }

        public ClsGDPR_ElencoPassword() { ; }
        public ClsGDPR_ElencoPassword(object senderPerGestore) : base(senderPerGestore) { ; }

        #region SCRIVO LA CLASSE DAL RECORD DAL RECORD
        /// <summary>
        /// Update and Delete work on this copy, so they act on whatever Id, Login and Password the
        /// object holds at call time.
        /// </summary>
        private DB.GDPR_ElencoPassword ValorizzaRecord()
        {
            DB.GDPR_ElencoPassword objDb = new DB.GDPR_ElencoPassword();
            objDb.Id = _Id;
            objDb.Login = Login;
            objDb.Password = Password;

            return objDb;
        }

        /// <summary>
        /// A record with a null Id leaves the new object's Id at its default of 0.
        /// </summary>
        private static ClsGDPR_ElencoPassword ValorizzaClasseByDB(DB.GDPR_ElencoPassword objDb)
        {
            ClsGDPR_ElencoPassword retCls = new ClsGDPR_ElencoPassword();
            if (objDb.Id.HasValue) retCls.Id = objDb.Id.Value;
            retCls.Login = objDb.Login;
            retCls.Password = objDb.Password;

            return retCls;
        }
        #endregion

        #region AZIONI SUL DB
        public bool Insert(ref string erroreRet)
        {
            const string NomeMetodo = "Insert";
            string _chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The new id is the current maximum plus one, so a maximum of 7 gives 8. It is
                // stored on this object before the insert, so the object keeps it even if the
                // insert then fails.
                _Id = DB.GDPR_ElencoPassword.GetMax() + 1;
                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public bool Update(ref string erroreRet)
        {
            const string NomeMetodo = "Update";
            string _chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = ex.ToString();
                return false;
            }
        }

        public bool Delete(ref string erroreRet)
        {
            const string NomeMetodo = "Delete";
            string _chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        public static ClsGDPR_ElencoPassword_Collection GetByLogin(string login)
        {
            const string NomeMetodo = "GetByLogin";
            string _chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null collection from the database gives an empty result; only an exception
                // gives null, after the error has been reported.
                DB.GDPR_ElencoPassword_Collection colDb = DB.GDPR_ElencoPassword.GetBylogin(login);

                ClsGDPR_ElencoPassword_Collection Col = new ClsGDPR_ElencoPassword_Collection();
                if (colDb != null)
                {
                    foreach (DB.GDPR_ElencoPassword objDb in colDb)
                    {
                        Col.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return Col;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, _chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.EccezioneGenerica);
                return null;
            }
        }

        public static ClsGDPR_ElencoPassword_Collection GetAllCollection()
        {
            const string NomeMetodo = "GetAllCollection";
            string _chiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Same conversion as GetByLogin, applied to every stored record.
                DB.GDPR_ElencoPassword_Collection colDb = DB.GDPR_ElencoPassword.GetAllCollection();

                ClsGDPR_ElencoPassword_Collection Col = new ClsGDPR_ElencoPassword_Collection();
                if (colDb != null)
                {
                    foreach (DB.GDPR_ElencoPassword objDb in colDb)
                    {
                        Col.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return Col;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, _chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.EccezioneGenerica);
                return null;
            }
        }
        #endregion
    }

    [Serializable]
    public class ClsGDPR_ElencoPassword_Collection : List<ClsGDPR_ElencoPassword>
    {
        /// <summary>
        /// Total row count for paging, separate from the list's own Count.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
    }

}
