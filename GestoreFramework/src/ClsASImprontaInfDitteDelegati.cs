using System;
using System.Collections.Generic;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    public class ClsASImprontaInfDitteDelegati:Cls_Base
    {
        public static object senderStatico;
        private const string NomeClasse = "ClsASImprontaInfDitteDelegati";

        #region Variabili Private
        private string _CodiceAnagrafeDittaImprInf;
        private int? _IdDelegato;
        #endregion

        #region Costruttori

        public ClsASImprontaInfDitteDelegati()
        {
        }

        public ClsASImprontaInfDitteDelegati(object sender)
            : base(sender)
        {
        }

        #endregion

        #region Proprieta'
        public string CodiceAnagrafeDittaImprInf
        {
            get { return _CodiceAnagrafeDittaImprInf; }
            set { _CodiceAnagrafeDittaImprInf = value; }
        }
        public int? IdDelegato
        {
            get { return _IdDelegato; }
            set { _IdDelegato = value; }
        }
        #endregion

        #region Metodi su record
        
        /// <summary>
        /// Efettua la ricerca sul record per chiave primaria
        /// </summary>
        /// <returns>i dati letti altrimenti null</returns>
        public static ClsASImprontaInfDitteDelegati  GetByPk(object par_CodiceDitta,object par_IdDelegato)
        {
            string Metodo = "GetByPK";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);

            try
            {
                // ricerco il record tramite class DB
                DB.AS_ImprontaInf_DitteDelegati Tmp_AS_ImprontaInf_DitteDelegati
                    = DB.AS_ImprontaInf_DitteDelegati.GetByPk(par_CodiceDitta, par_IdDelegato);

                if (Tmp_AS_ImprontaInf_DitteDelegati != null)
                {
                    return ClsASImprontaInfDitteDelegati.GetDB(Tmp_AS_ImprontaInf_DitteDelegati);
                }

                return null;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        /// <summary>
        /// Effettua l'insert sul database dei dati impostati nelle proprieta'.
        /// </summary>
        /// <returns>0 in caso di errore altrimenti il record inserito o la pk</returns>
        public int Insert()
        {
            string Metodo = "Insert";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return 0;
            }
        }
        /// <summary>
        /// Effettua l'update sul database dei dati impostati nelle proprieta'.
        /// </summary>
        /// <returns>0 in caso di errore altrimenti il record aggiornato</returns>
        public int Update()
        {
            string Metodo = "Update";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return 0;
            }
        }
        /// <summary>
        /// Efettua la cancellazione del record dal database con chaive
        /// primaria impostats nelle proprieta'
        /// </summary>
        /// <returns>1 se la cancellazione ha avuto successo altrimenti 0 o -1</returns>
        public int Delete()
        {
            string Metodo = "Delete";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return 0;
            }
        }

        /// <summary>
        /// Indica se il delegato è associato ad una ditta
        /// </summary>
        /// <returns>sempre true</returns>
        public bool IsDelegatoAssociatoADitta()
        {
            return true;
        }
        #endregion

        #region Metodi su classi esterne

        private DB.AS_ImprontaInf_DitteDelegati ValorizzaRecordByDB()
        {
            string Metodo = "ValorizzaRecordByDB";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                //istanzio la classe del database class
                return new DB.AS_ImprontaInf_DitteDelegati()
                {
                    IdDelegato = this.IdDelegato,
                    CodiceAnagrafeDittaImprInf=this.CodiceAnagrafeDittaImprInf                    
                };
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return null;
            }
        }
        /// <summary>
        /// Metodo che ritorna la lista delle ditte associate ad un delegato
        /// </summary> 
        /// <param name="IdDelegato">id del delegato</param> 
        public static ClsASImprontaInfDitteDelegati_Collection GetByIdDelegato(int IdDelegato)
        {
            string Metodo = "GetByIdDelegato";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                DB.AS_ImprontaInf_DitteDelegati_Collection lstRecords = DB.AS_ImprontaInf_DitteDelegati.GetByIdDelegato(IdDelegato);
                ClsASImprontaInfDitteDelegati_Collection lstClasse = new ClsASImprontaInfDitteDelegati_Collection();

                if (lstClasse != null)
                {
                    // converto la lista in una
                    // lista della mia classe
                    foreach (DB.AS_ImprontaInf_DitteDelegati Tmp_record in lstRecords)
                    {
                        lstClasse.Add(ClsASImprontaInfDitteDelegati.GetDB(Tmp_record));
                    }
                }

                return lstClasse;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }

        /// <summary>
        /// Metodo che ritorna la lista dei delegati associati ad una ditta
        /// </summary> 
        /// <param name="CodiceDittaAS">codice della ditta</param> 
        public static ClsASImprontaInfDitteDelegati_Collection GetByCodiceDittaAS(object CodiceDittaAS)
        {
            string Metodo = "GetByCodiceDittaAS";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                DB.AS_ImprontaInf_DitteDelegati_Collection lstRecords = DB.AS_ImprontaInf_DitteDelegati.GetByCodiceDittaAS(CodiceDittaAS);
                ClsASImprontaInfDitteDelegati_Collection lstClasse = new ClsASImprontaInfDitteDelegati_Collection();

                if (lstRecords != null)
                {
                    // converto la lista in una
                    // lista della mia classe
                    foreach (DB.AS_ImprontaInf_DitteDelegati Tmp_record in lstRecords)
                    {
                        lstClasse.Add(ClsASImprontaInfDitteDelegati.GetDB(Tmp_record));
                    }
                }

                return lstClasse;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }

        /// <summary>
        /// Metodo di ritorno della lista di tutti i delegati associati alle ditte
        /// Notare che il campo "TotaleRighePerPaginazione" non viene inizializzato.
        /// </summary>
        public static ClsASImprontaInfDitteDelegati_Collection GetAllCollection()
        {            
            string Metodo = "GetAllCollection";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                DB.AS_ImprontaInf_DitteDelegati_Collection lstRecords = DB.AS_ImprontaInf_DitteDelegati.GetAllCollection();
                ClsASImprontaInfDitteDelegati_Collection lstClasse = new ClsASImprontaInfDitteDelegati_Collection();

                if (lstClasse != null)
                {
                    // converto la lista in una
                    // lista della mia classe
                    foreach (DB.AS_ImprontaInf_DitteDelegati Tmp_record in lstRecords)
                    {
                        lstClasse.Add(ClsASImprontaInfDitteDelegati.GetDB(Tmp_record));
                    }
                }

                return lstClasse;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        // interpreta il tipo passato e ritorna il tipo corretto 
        // struttura dati delle associazioni tra ditte e delegati
        private static ClsASImprontaInfDitteDelegati GetDB(DB.AS_ImprontaInf_DitteDelegati t)
        {
            string Metodo = "GetDB";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);
            try
            {
                return new ClsASImprontaInfDitteDelegati()
                {
                    IdDelegato = t.IdDelegato,
                    CodiceAnagrafeDittaImprInf=t.CodiceAnagrafeDittaImprInf             
                };

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, MethodDescription, Err.ToString());
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// Classe di estensione della lista della classe ClsASImprontaInfDitteDelegati
    /// </summary>
    [Serializable()]
    public class ClsASImprontaInfDitteDelegati_Collection : List<ClsASImprontaInfDitteDelegati>
    {
        private int _totaleRighePerPaginazione;

        public ClsASImprontaInfDitteDelegati_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
