/*
 * Holds one GDPR log entry as plain properties and moves it to and from a DB.GDPR_Log record.
 * ValorizzaRecord copies the properties into a new record, and Insert, Update and Delete act on
 * that record. ValorizzaClasseByDB copies a record back into a new ClsGDPR_Log. The instance
 * methods report failure by returning false with the exception text in erroreRet. The static
 * readers send the exception to ClsGestioneMessaggi.GeneraErrore and return null; on success they
 * gather one mapped object per fetched record into a ClsGDPR_Log_Collection. The GetDistinct
 * helpers pass a fixed column name through and return the string list as received.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public partial class ClsGDPR_Log : Cls_Base
    {

        #region Variabili Locali

        /// <summary>
        /// Passed with each method name to GetChiamante at the start of every method.
        /// </summary>
        private const string NomeClasse = "ClsGDPR_Log";

        private int _id;
        private string _Login = "";
        private string _Evento = "";
        private string _Note = "";
        private string _CodiceDitta = "";
        /// <summary>
        /// Stays 0 when the record read by ValorizzaClasseByDB has no categoria value; the same
        /// holds for _idCampo and _id.
        /// </summary>
        private int _categoria;
        private int _idCampo;
        private string _NomeFileCancellato = "";
        private string _Origine = "";
        private string _NomePC;
        private string _NomeProgramma;
        private string _IdMacchina;
        /// <summary>
        /// Only ValorizzaClasseByDB fills this from the record; ValorizzaRecord does not copy it,
        /// so setting DescrizioneCategoria has no effect on Insert, Update or Delete.
        /// </summary>
        private string _descrizioneCategoria;
        /// <summary>
        /// Nullable, and copied as-is in both directions, so a null date stays null in the record
        /// and in the object.
        /// </summary>
        private DateTime? _Data;

        #endregion




        #region Costruttori


        public ClsGDPR_Log()
            : base() { }

        public ClsGDPR_Log(Object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region Proprietà Pubbliche

        /// <summary>
        /// Associazione chiave primaria del record (identity)
        /// </summary>
        public int id { get { return _id; } set { _id = value; } }

        /// <summary>
        /// Username dell'utente che esegue l'operazione
        /// </summary>
        public string Login { get { return _Login; } set { _Login = value; } }

        /// <summary>
        /// Evento 
        /// </summary>
        public string Evento { get { return _Evento; } set { _Evento = value; } }

        /// <summary>
        /// Note
        /// </summary>
        public string Note { get { return _Note; } set { _Note = value; } }

        /// <summary>
        /// Codice Ditta dell'utente loggato
        /// </summary>
        public string CodiceDitta { get { return _CodiceDitta; } set { _CodiceDitta = value; } }

        /// <summary>
        /// Codice Categoria nel caso di evento su categoria record
        /// </summary>
        public int categoria { get { return _categoria; } set { _categoria = value; } }

        /// <summary>
        /// idCampo Nel caso di evento su campo record
        /// </summary>
        public int idCampo { get { return _idCampo; } set { _idCampo = value; } }

        /// <summary>
        /// Nome file cancellato nel caso di evento su File Allegati
        /// </summary>
        public string NomeFileCancellato { get { return _NomeFileCancellato; } set { _NomeFileCancellato = value; } }

        /// <summary>
        /// Dove è avvenuto l'evento. VB (altro)  o.net (Framework)
        /// </summary>
        public string Origine { get { return _Origine; } set { _Origine = value; } }
        public string NomePC { get { return _NomePC; } set { _NomePC = value; } }
        public string NomeProgramma { get { return _NomeProgramma; } set { _NomeProgramma = value; } }

        public string IdMacchina { get { return _IdMacchina; } set { _IdMacchina = value; } }

        public string DescrizioneCategoria { get { return _descrizioneCategoria; } set { _descrizioneCategoria = value; } }
        public DateTime? Data { get { return _Data; } set { _Data = value; } }
        #endregion



        #region Metodi Privati

        /// <summary>
        /// Restituisce un Record sul quale invocare le azioni
        /// </summary>
        /// <returns></returns>
        private DB.GDPR_Log ValorizzaRecord()
        {
            // Each call builds a fresh record from the current property values, so it must run
            // after every property, id included, has been set.
            return new DB.GDPR_Log
            {
                id = this.id,
                Login = this.Login,
                Evento = this.Evento,
                Note = this.Note,
                CodiceDitta = this.CodiceDitta,
                categoria = this.categoria,
                idCampo = this.idCampo,
                NomeFileCancellato = this.NomeFileCancellato,
                Origine = this.Origine,
                NomePC = this.NomePC,
                NomeProgramma = this.NomeProgramma,
                Data = this.Data,
                IdMacchina = this.IdMacchina

            };
        }

        /// <summary>
        /// Nullable integer columns are copied only when they have a value, so a null categoria,
        /// idCampo or id leaves 0. String columns are copied as they are, so a null Login from the
        /// record replaces the "" initial value with null.
        /// </summary>
        private static ClsGDPR_Log ValorizzaClasseByDB(DB.GDPR_Log objDb)
        {
            ClsGDPR_Log objADM = new ClsGDPR_Log();

            if (objDb.id.HasValue) objADM.id = objDb.id.Value;
            objADM.Login = objDb.Login;
            objADM.Login = objDb.Login;
            objADM.Evento = objDb.Evento;
            objADM.Note = objDb.Note;
            objADM.CodiceDitta = objDb.CodiceDitta;
            if (objDb.categoria.HasValue) objADM.categoria = objDb.categoria.Value;
            if (objDb.idCampo.HasValue) objADM.idCampo = objDb.idCampo.Value;
            objADM.NomeFileCancellato = objDb.NomeFileCancellato;
            objADM.Origine = objDb.Origine;
            objADM.NomePC = objDb.NomePC;
            objADM.NomeProgramma = objDb.NomeProgramma;
            objADM.IdMacchina= objDb.IdMacchina;
            objADM.DescrizioneCategoria = objDb.DescrizioneCategoria;
            objADM.Data = objDb.Data;
            return objADM;
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Inserisce un nuovo Record
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Insert(ref string erroreRet, ref int ProtocoloID)
        {
            string methodName = "Insert";
            GetChiamante(NomeClasse, methodName);
            try
            {
                // The key is the current maximum plus one, set before ValorizzaRecord so the new
                // record carries it. For example, a maximum of 41 gives id 42. The property keeps
                // the new value even if the insert then fails.
                id = DB.GDPR_Log.GetMax() + 1;
                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                // The exception is not rethrown; the caller learns of the failure only through the
                // false result and this prefixed message.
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
                // Sends a record built from all current property values; a failure puts the raw
                // exception text in erroreRet, without the prefix that Insert and Delete add.
                ValorizzaRecord().Update();
               
                return true;
            }
            catch (Exception ex)
            {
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
                // The record is rebuilt from the current properties, so this object must still
                // hold the values of the row to remove.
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
        /// Every filter, including the date range and its TipoFiltro operator, is passed unchanged
        /// to DB.GDPR_Log.GetAllFiltro. The result is an empty collection when that call returns
        /// null, and null only when an exception is caught, so callers can tell "no rows" from
        /// "error".
        /// </summary>
        public static ClsGDPR_Log_Collection GetAllByfiltri(string par_Login, string par_Evento, string par_Note, string par_CodiceDitta, string par_categoria, string par_NomePC, string par_NomeProgramma,  string par_IdMacchina, DateTime par_DataDa, Utility.TipoFiltro par_OperatoreData, DateTime par_DataA)
        {
            string methodName = "GetAllByfiltri";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                DB.GDPR_Log_Collection objDbCollection = DB.GDPR_Log.GetAllFiltro(par_Login, par_Evento, par_Note, par_CodiceDitta, par_categoria, par_NomePC, par_NomeProgramma, par_IdMacchina, par_DataDa, par_OperatoreData, par_DataA);

                ClsGDPR_Log_Collection objBLLCollection = new ClsGDPR_Log_Collection();
                // A null result from the DB call is treated as no rows, not as an error.
                if (objDbCollection != null)
                {
                    foreach (DB.GDPR_Log objDB in objDbCollection)
                    {
                        objBLLCollection.Add(ValorizzaClasseByDB(objDB));
                    }
                }
                return objBLLCollection;
            }
            catch (Exception ex)
            {
                // nomeFunzione, returned by GetChiamante at the start, names the failing method in
                // the reported error.
                ClsGestioneMessaggi.GeneraErrore(null, nomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }



        /// <summary>
        /// Same mapping as GetAllByfiltri but with no filter: null on a caught exception, otherwise
        /// a collection that may be empty.
        /// </summary>
        public static ClsGDPR_Log_Collection GetAllCollection()
        {
            string methodName = "GetAllCollection";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                DB.GDPR_Log_Collection objDbCollection = DB.GDPR_Log.GetAllCollection();

                ClsGDPR_Log_Collection objBLLCollection = new ClsGDPR_Log_Collection();
                if (objDbCollection != null)
                {
                    foreach (DB.GDPR_Log objDB in objDbCollection)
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
        /// No try/catch here or in the other three GetDistinct helpers, so any exception reaches
        /// the caller instead of going to GeneraErrore.
        /// </summary>
        public static List<string> GetdistinctEvento()
        {
            return DB.GDPR_Log.GetDistinctCollection("Evento");
        }

        public static List<string> GetdistinctNomePc()
        {
            return DB.GDPR_Log.GetDistinctCollection("NomePC");
        }

        public static List<string> GetdistinctNomeProgramma()
        {
            return DB.GDPR_Log.GetDistinctCollection("NomeProgramma");
        }

        public static List<string> GetdistinctIdMacchina()
        {
            return DB.GDPR_Log.GetDistinctCollection("IdMacchina");
        }
        #endregion



    }



    #region Collezione
    /// <summary>
    /// Neither reader in this class sets TotaleRighePerPaginazione, so it stays 0 unless the caller
    /// assigns it.
    /// </summary>
    [Serializable]
    public class ClsGDPR_Log_Collection : List<ClsGDPR_Log>
    {
        public ClsGDPR_Log_Collection()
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
