using System;
using System.Collections.Generic;
using DB;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// Classe della tabella [T_Tmp_Multifile]
    /// </summary>
    public class ClsT_Tmp_Multifile : Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsT_Tmp_Multifile";

        // Colonne della tabella T_Tmp_Multifile
        private Guid? _Id_Key_Tmp;
        private string _Utente;
        private Int32? _ValoreNumerico;
        private string _ValoreStringa;
        private Decimal? _ValoreDecimale;
        private DateTime? _ValoreData;
  
        public ClsT_Tmp_Multifile()
        {
            // inizializza l'oggetto
        }
   
        public ClsT_Tmp_Multifile(object senderPerGestore)
            : base(senderPerGestore)
        { }

        public Guid? Id_Key_Tmp
        {
            get{return _Id_Key_Tmp;}		
            set{_Id_Key_Tmp = value;}
        }        
        public string Utente
        {
            get{return _Utente;}		
            set{_Utente = value;}
        }        
        public Int32? ValoreNumerico
        {
            get{return _ValoreNumerico;}		
            set{_ValoreNumerico = value;}
        }        
        public string ValoreStringa
        {
            get{return _ValoreStringa;}		
            set{_ValoreStringa = value;}
        }        
        public Decimal? ValoreDecimale
        {
            get{return _ValoreDecimale;}		
            set{_ValoreDecimale = value;}
        }        
        public DateTime? ValoreData
        {
            get{return _ValoreData;}		
            set{_ValoreData = value;}
        }        

        #region DB

        /// <summary>
        /// Prende un oggetto dal collection Db e lo traforma in questo collection
        /// </summary>
        /// <param name="db">Oggetto Db</param>
        /// <returns>Oggetto Helper</returns>
        public static ClsT_Tmp_Multifile GetDB(DB.T_Tmp_Multifile db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new ClsT_Tmp_Multifile
                {
                    Id_Key_Tmp = db.Id_Key_Tmp,
                    Utente = db.Utente,
                    ValoreNumerico = db.ValoreNumerico,
                    ValoreStringa = db.ValoreStringa,
                    ValoreDecimale = db.ValoreDecimale,
                    ValoreData = db.ValoreData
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
        public DB.T_Tmp_Multifile ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new DB.T_Tmp_Multifile
                {
                    Id_Key_Tmp = Id_Key_Tmp,
                    Utente = Utente,
                    ValoreNumerico = ValoreNumerico,
                    ValoreStringa = ValoreStringa,
                    ValoreDecimale = ValoreDecimale,
                    ValoreData = ValoreData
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

                ValorizzaRecordByDB().Insert();                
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
                    ValorizzaRecordByDB().Delete();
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

        #endregion

        public static bool AggiornaTabTemporanea(ClsMultiFile_Associazione_Collection objInserire, Guid guidID)
        {
            try
            {
                DB.T_Tmp_Multifile.Delete(guidID);
                foreach (ClsMultiFile_Associazione a in objInserire)
                {
                    DB.T_Tmp_Multifile t = new DB.T_Tmp_Multifile { Id_Key_Tmp = guidID, Utente = ClsFramework.Login, ValoreStringa = a.ValoreKeyTabBase};
                    t.Insert();
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public static bool DeleteTabTemporanea(Guid guidID)
        {
            try
            {
                DB.T_Tmp_Multifile.Delete(guidID);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }
    }


    /// <summary>
    /// Classe Collection di Helper ClsT_Tmp_Multifile
    /// </summary>
    [Serializable]
    public class ClsT_Tmp_Multifile_Collection : List<ClsT_Tmp_Multifile>
    {
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Collection di ClsT_Tmp_Multifile ClsT_Tmp_Multifile_Collection.
        /// </summary>
        public ClsT_Tmp_Multifile_Collection()
        {
            // inizializza la collection
        }

        /// <summary>
        /// Totale righe presenti su DB, senza paginazione.
        /// </summary>
        /// <value> Totale righe presenti su DB senza paginazione ClsT_Tmp_Multifile_Collection.</value>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
