using System;
using System.Collections.Generic;
using DB;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// Classe della tabella [MultiFile_Associazione]
    /// </summary>
    public class ClsMultiFile_Associazione : Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsMultiFile_Associazione";

        // Colonne della tabella MultiFile_Associazione
        private int _IdAssociazione;
        private int _CodiceCategoria;
        private int _CodCampoCategoria;
        private string _CodiceDittaCategoria;
        private int _CodiceTabBase;
        private string _CodiceDittaTabBase;
        private string _ValoreKeyTabBase;
        private bool bCancella;

        public ClsMultiFile_Associazione()
        {
            // inizializza l'oggetto
        }
   
        public ClsMultiFile_Associazione(object senderPerGestore)
            : base(senderPerGestore)
        { }

        public Int32 IdAssociazione
        {
            get{return _IdAssociazione;}		
            set{_IdAssociazione = value;}
        }        
        public Int32 CodiceCategoria
        {
            get{return _CodiceCategoria;}		
            set{_CodiceCategoria = value;}
        }        
        public Int32 CodCampoCategoria
        {
            get{return _CodCampoCategoria;}		
            set{_CodCampoCategoria = value;}
        }        
        public string CodiceDittaCategoria
        {
            get{return _CodiceDittaCategoria;}		
            set{_CodiceDittaCategoria = value;}
        }        
        public Int32 CodiceTabBase
        {
            get{return _CodiceTabBase;}		
            set{_CodiceTabBase = value;}
        }        
        public string CodiceDittaTabBase
        {
            get{return _CodiceDittaTabBase;}		
            set{_CodiceDittaTabBase = value;}
        }        
        public string ValoreKeyTabBase
        {
            get{return _ValoreKeyTabBase;}		
            set{_ValoreKeyTabBase = value;}
        }        
        public bool Cancella
        {
            get {return bCancella;}
            set {bCancella= value;}
        }  

      

        #region DB

        /// <summary>
        /// Prende un oggetto dal collection Db e lo traforma in questo collection
        /// </summary>
        /// <param name="db">Oggetto Db</param>
        /// <returns>Oggetto Helper</returns>
        public static ClsMultiFile_Associazione GetDB(DB.MultiFile_Associazione db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new ClsMultiFile_Associazione
                {
                    IdAssociazione = (int)db.IdAssociazione,
                    CodiceCategoria = (int)db.CodiceCategoria,
                    CodCampoCategoria = (int)db.CodCampoCategoria,
                    CodiceDittaCategoria = db.CodiceDittaCategoria,
                    CodiceTabBase = (int)db.CodiceTabBase,
                    CodiceDittaTabBase = db.CodiceDittaTabBase,
                    ValoreKeyTabBase = db.ValoreKeyTabBase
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
        public DB.MultiFile_Associazione ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new DB.MultiFile_Associazione
                {
                    IdAssociazione = IdAssociazione,
                    CodiceCategoria = CodiceCategoria,
                    CodCampoCategoria = CodCampoCategoria,
                    CodiceDittaCategoria = CodiceDittaCategoria,
                    CodiceTabBase = CodiceTabBase,
                    CodiceDittaTabBase = CodiceDittaTabBase,
                    ValoreKeyTabBase = ValoreKeyTabBase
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
        /// <returns>true se l'inserimento è andato a buon fine, false altrimenti</returns>
        public bool Insert(out string err)
        {
            string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                if (!Valida())
                {
                    err = "Inserimento non possibile.";
                    return false;
                }

                IdAssociazione = DB.MultiFile_Associazione.GetMax() + 1;
                ValorizzaRecordByDB().InsertWithBus();

                return true;
            }
            catch (Exception Err)
            {
                err = "Inserimento non effettuato. Err: '" + Err.ToString() + "'";
                return false;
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
        public bool Delete(out string err)
        {
            string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                err = "";
                if (ValidaCancellazione())
                {
                    ValorizzaRecordByDB().DeleteWithBus();
                    return true;
                }
                else
                {
                    err = "Cancellazione non possibile.";
                    return false;
                }

            }
            catch (Exception Err)
            {
                err = "Cancellazione non effettuata. Err: '" + Err.ToString() + "'";
                return false;

            }
        }

        /// <summary>
        /// Torna la collection delle associazioni di un documento, prendendola da DB.
        /// </summary>
        /// <param name="idCategoria">idCategoria.</param>
        /// <param name="idDocumento">idDocumento.</param>
        /// <returns>Oggetto collection</returns>
        public static ClsMultiFile_Associazione_Collection GetByKeyDocumento(int idCategoria, int idDocumento)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsMultiFile_Associazione_Collection coll = new ClsMultiFile_Associazione_Collection();
                DB.MultiFile_Associazione_Collection collDB = DB.MultiFile_Associazione.GetByKeyDocumento(idCategoria, idDocumento, ClsFramework.CodiceDitta);
                if (collDB != null && collDB.Count > 0)
                {
                    foreach(DB.MultiFile_Associazione a in collDB)
                    {
                        coll.Add(GetDB(a));
                    }
                }
                return coll;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Torna un Oggetto, prendendolo da DB.
        /// </summary>
        /// <param name="idAssociazione">IdAssociazione.</param>
        /// <returns>Oggetto</returns>
        public static ClsMultiFile_Associazione GetByPk(int idAssociazione)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.MultiFile_Associazione o;
                o = DB.MultiFile_Associazione.GetByPk(idAssociazione);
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
        public static ClsMultiFile_Associazione_Collection GetAll()
        {
            string NomeMetodo = "GetAll";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsMultiFile_Associazione_Collection Helper = new ClsMultiFile_Associazione_Collection();
            try
            {
                DB.MultiFile_Associazione_Collection DBList = DB.MultiFile_Associazione.GetAllCollection();
                if (DBList != null)
                {
                    foreach (DB.MultiFile_Associazione o in DBList)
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

        #endregion
        
    }

    /// <summary>
    /// Classe Collection di Helper ClsMultiFile_Associazione
    /// </summary>
    [Serializable]
    public class ClsMultiFile_Associazione_Collection : List<ClsMultiFile_Associazione>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Collection di ClsMultiFile_Associazione ClsMultiFile_Associazione_Collection.
        /// </summary>
        public ClsMultiFile_Associazione_Collection()
        {
            // inizializza la collection
        }

        /// <summary>
        /// Totale righe presenti su DB, senza paginazione.
        /// </summary>
        /// <value> Totale righe presenti su DB senza paginazione ClsMultiFile_Associazione_Collection.</value>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
