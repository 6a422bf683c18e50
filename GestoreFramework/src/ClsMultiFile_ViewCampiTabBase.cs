using System;
using System.Collections.Generic;
using System.Data;
using DB;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsMultiFile_ViewCampiTabBase : Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsMultiFile_ViewCampiTabBase";
        private int _CodiceCategoria;
        private int _CodiceTabBase;
        private int _CodCampo;

        public ClsMultiFile_ViewCampiTabBase()
        { }

        public ClsMultiFile_ViewCampiTabBase(object senderPerGestore)
            : base(senderPerGestore)
        { }

        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        public int CodiceTabBase
        {
            get { return _CodiceTabBase; }
            set { _CodiceTabBase = value; }
        }
        public int CodCampo
        {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }

        /// <summary>
        /// Prende un oggetto dal collection Db e lo traforma in questo collection
        /// </summary>
        /// <param name="db">Oggetto Db</param>
        /// <returns>Oggetto Helper</returns>
        public static ClsMultiFile_ViewCampiTabBase GetDB(DB.MultiFile_ViewCampiTabBase db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new ClsMultiFile_ViewCampiTabBase
                {
                    CodiceCategoria = (int)db.CodiceCategoria,
                    CodiceTabBase = (int)db.CodiceTabBase,
                    CodCampo = (int)db.CodCampo,
                };
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Prende i valori di questo oggetto e genera un oggetto Dbo
        /// </summary>
        /// <returns>Oggetto Dbo</returns>
        public DB.MultiFile_ViewCampiTabBase ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new DB.MultiFile_ViewCampiTabBase
                {                   
                    CodiceCategoria = CodiceCategoria,
                    CodiceTabBase = CodiceTabBase,
                    CodCampo = CodCampo
                };
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Valida la chiamata avanti l'insert o l'update
        /// </summary>
        /// <returns>Valida la chiamata avanti l'insert o l'update</returns>
        private bool Valida()
        {
            return true;
        }

        //Verifica la possibilità di cancellare
        private bool ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// Inserisce un record nel DB.
        /// Prima di eseguire la chiamata, valida l'oggetto tramite il metodo {@link #Valida()}
        /// </summary>
        /// <returns>0 se l'inserimento è andato a buon fine, -1 se la validazione dell'oggetto non è andata a buon fine,unaltroValore se l'inserimento non è andato a buon fine</returns>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!Valida()) { return -1; }
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;
            }

        }

        /// <summary>
        /// Esegue l'update in DB.
        /// Prima di eseguire la chiamata, valida l'oggetto tramite il metodo {@link #Valida()}
        /// </summary>
        /// <returns>0 se l'update è andato a buon fine, -1 se la validazione dell'oggetto non è andata a buon fine,unaltroValore se l'inserimento non è andato a buon fine</returns>
        public int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!Valida()) { return -1; }
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;
            }

        }

        /// <summary>
        /// Cancella su DB da una classe ambiente un record
        /// </summary> 
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ValidaCancellazione())
                {
                    return ValorizzaRecordByDB().Delete();
                }
                else
                {
                    return -1;
                }

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;

            }
        }

        public static List<string> GetElencoCampiVisibili(int CodiceCategoria, int CodiceTabBase)
        {
            return DB.MultiFile_ViewCampiTabBase.GetElencoCampiVisibili(CodiceCategoria, CodiceTabBase);
        }

        /// <summary>
        /// Torna un Oggetto, prendendolo da DB.
        /// </summary>
        /// <param name="CodiceCategoria">CodiceCategoria.</param>
        /// <param name="CodiceTabBase">CodiceTabBase.</param>
        /// <param name="CodiceCampo">CodiceCampo.</param>
        /// <returns>Oggetto</returns>
        public static ClsMultiFile_ViewCampiTabBase GetByPk(string CodiceCategoria, string CodiceTabBase, string CodiceCampo)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                DB.MultiFile_ViewCampiTabBase o;
                o = DB.MultiFile_ViewCampiTabBase.GetByPk(CodiceCategoria, CodiceTabBase, CodiceCampo);
                if (o != null)
                {
                    return GetDB(o);
                }
                else
                {
                    return null;
                }

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Torna un Oggetto collection, prendendolo da DB.
        /// </summary>
        /// <returns>Oggetto collection</returns>
        public static ClsMultiFile_ViewCampiTabBase_Collection GetAll()
        {
            string NomeMetodo = "GetAll";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsMultiFile_ViewCampiTabBase_Collection Helper = new ClsMultiFile_ViewCampiTabBase_Collection();
            try
            {
                DB.MultiFile_ViewCampiTabBase_Collection DBList = DB.MultiFile_ViewCampiTabBase.GetAllCollection();
                if (DBList != null)
                {
                    foreach (DB.MultiFile_ViewCampiTabBase o in DBList)
                    {
                        Helper.Add(GetDB(o));
                    }
                }
                return Helper;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return Helper;
            }
        }

        public static DataTable GetDatatableCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            return DB.MultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(par_CodiceCategoria, par_CodiceTabBase);
        }

        public static Boolean CancellaCampiTabBase(int par_CodiceCategoria, int par_CodiceTabBase)
        {
            return DB.MultiFile_ViewCampiTabBase.CancellaCampiTabBase(par_CodiceCategoria, par_CodiceTabBase);
        }
    }

    /// <summary>
    /// Classe Collection di Helper ClsMultiFile_ViewCampiTabBase
    /// </summary>
    [Serializable]
    public class ClsMultiFile_ViewCampiTabBase_Collection : List<ClsMultiFile_ViewCampiTabBase>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Collection di ClsMultiFile_ViewCampiTabBase ClsMultiFile_ViewCampiTabBase_Collection.
        /// </summary>
        public ClsMultiFile_ViewCampiTabBase_Collection()
        {
            // inizializza la collection
        }

        /// <summary>
        /// Totale righe presenti su DB, senza paginazione.
        /// </summary>
        /// <value> Totale righe presenti su DB senza paginazione ClsMultiFile_ViewCampiTabBase_Collection.</value>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
