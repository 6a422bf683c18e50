/*
 * Wraps rows of the internal object coding table in business objects whose fields mirror the DB
 * layer record. The static getters call the DB.BUS_CodificaInternaOggetti lookups (by key, by
 * object code, by object type). They convert each returned record through GetByDB into a new
 * instance and gather the results in the nested collection type. ValorizzaRecordByDB goes the
 * other way, building a DB record from an instance's fields. Each method that has a try block
 * reports its exception through ClsGestioneMessaggi.GeneraErrore as a blocking error and returns
 * null instead of throwing.
 */
using System;
using GestoreFramework;
using Utility;
using System.Web;
using DB;
using GestoreMessaggi;



namespace GestoreFramework
{
        /// <summary>
        /// Holds one coding row: object code, object type, internal code, extended description and
        /// the IsNew flag. Instances are filled either by callers through the property setters or
        /// by GetByDB from DB records.
        /// </summary>
        public class ClsBus_CodificaInternaOggetti : Cls_Base
    {
        public enum FieldExp { TipologiaOggetto, DescrizioneEstesa }

        #region "Variabili locali"
        private const string NomeClasse = "ClsBus_CodificaInternaOggetti";
        /// <summary>
        /// Sender passed to GeneraErrore by the static methods, which have no instance sender of
        /// their own; the instance method ValorizzaRecordByDB uses senderPerGestore instead.
        /// </summary>
        private static object senderStatico;

        private string _CodOggetto;
        private string _TipologiaOggetto;
        private string _CodificaInterna;
        /// <summary>
        /// When filled by GetByDB this holds the type prefixed to the stored description (type + "
        /// - " + description), not the raw column value.
        /// </summary>
        private string _DescrizioneEstesa;
        private bool _IsNew;
        #endregion

        #region "Proprietà private"
        #endregion

        #region "Proprietà pubbliche"
        public ClsBus_CodificaInternaOggetti()
        { 
            
        }
        public ClsBus_CodificaInternaOggetti(object sender) : base(sender) {}
       
        #region "Campi"
        
        public string CodOggetto
        { 
            get
            {
                return _CodOggetto;
            }
            set
            {
                _CodOggetto = value;
            }
        }
        
        public string TipologiaOggetto
        { 
            get
            {
                return _TipologiaOggetto;
            }
            set
            {
                _TipologiaOggetto = value;
            }
        }
        
        public string CodificaInterna
        { 
            get
            {
                return _CodificaInterna;
            }
            set
            {
                _CodificaInterna = value;
            }
        }
        
        public string DescrizioneEstesa
        { 
            get
            {
                return _DescrizioneEstesa;
            }
            set
            {
                _DescrizioneEstesa = value;
            }
        }
        
        public bool IsNew
        { 
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion
        #endregion

        #region "Metodi privati"
        #endregion

        #region "Metodi pubblici"
        #region Classiche
        #endregion
        #region "Funzioni di servizio"

        #region get
        /// <summary>
        /// List of instances returned by the static getters; TotaleRighePerPaginazione is an extra
        /// value stored alongside the items, and the list code shown here does not read it.
        /// </summary>
        [Serializable]
        public class ClsBus_CodificaInternaOggetti_Collection : System.Collections.Generic.List<ClsBus_CodificaInternaOggetti>
        {
            private int _totaleRighePerPaginazione;
            public ClsBus_CodificaInternaOggetti_Collection()
            {

            }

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
        /// <summary>
        /// Returns a collection with zero items when the DB layer finds no row for the (object
        /// code, object type) key, or one item otherwise. On an exception it reports the error and
        /// returns null, so callers must check for both null and an empty Count.
        /// </summary>
        public static ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection GetByPk(object codOggetto,object tipologiaOggetto)
        {
            string NomeFunzione = "GetByPk";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_CodificaInternaOggetti tipiBUS_ConnessioniDB = DB.BUS_CodificaInternaOggetti.GetByPk(codOggetto, tipologiaOggetto);
                ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection tipiBussness = new ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection();
                if (tipiBUS_ConnessioniDB!=null)
                {
                    tipiBussness.Add(GetByDB(tipiBUS_ConnessioniDB));
                }
                return tipiBussness;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection GetByCodOggetto(object codOggetto)
        {
            // Delegates with bToLower false, so TipologiaOggetto keeps the case stored in the
            // record.
            return GetByCodOggetto(codOggetto, false);
        }
        /// <summary>
        /// Returns every row for the given object code, converted one by one through GetByDB. A
        /// null result from the DB layer gives an empty collection. With bToLower each item's
        /// TipologiaOggetto is lower-cased, for example "ABC" becomes "abc".
        /// </summary>
        public static ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection GetByCodOggetto(object codOggetto, bool bToLower)
        {
            string NomeFunzione = "GetByCodOggetto";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_CodificaInternaOggetti_Collection tipiBUS_ConnessioniDB = DB.BUS_CodificaInternaOggetti.GetByCodOggetto(codOggetto);
                ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection tipiBussness = new ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection();
                if (tipiBUS_ConnessioniDB != null)
                {
                    foreach (DB.BUS_CodificaInternaOggetti t in tipiBUS_ConnessioniDB)
                    {
                        tipiBussness.Add(GetByDB(t,bToLower));
                    }
                }
                return tipiBussness;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Same flow as GetByCodOggetto but filtered on object type, and it never lower-cases.
        /// </summary>
        public static ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection GetByTipologiaOggetto(object TipologiaOggetto)
        {
            string NomeFunzione = "GetByCodOggetto";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_CodificaInternaOggetti_Collection tipiBUS_ConnessioniDB = DB.BUS_CodificaInternaOggetti.GetByTipologiaOggetto(TipologiaOggetto);
                ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection tipiBussness = new ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection();
                if (tipiBUS_ConnessioniDB != null)
                {
                    foreach (DB.BUS_CodificaInternaOggetti t in tipiBUS_ConnessioniDB)
                    {
                        tipiBussness.Add(GetByDB(t));
                    }
                }
                return tipiBussness;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        private static ClsBus_CodificaInternaOggetti GetByDB(BUS_CodificaInternaOggetti tipiBUS_ConnessioniDB)
        {
            return GetByDB(tipiBUS_ConnessioniDB, false);
        }
        /// <summary>
        /// Copies one DB record into a new instance. DescrizioneEstesa is composed rather than
        /// copied: type "T1" with description "Desc" becomes "T1 - Desc", and a null type gives " -
        /// Desc". TipologiaOggetto is assigned before the lower-casing, so ToLower works on the
        /// copied value. If that value is null and bTolower is true, the call throws, the error is
        /// reported and null is returned, and the callers then add that null as an item.
        /// </summary>
        private static ClsBus_CodificaInternaOggetti GetByDB(BUS_CodificaInternaOggetti tipiBUS_ConnessioniDB, bool bTolower)
        {
            string NomeFunzione = "GetByDB";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                ClsBus_CodificaInternaOggetti Funzione = new ClsBus_CodificaInternaOggetti();
                Funzione.CodOggetto = tipiBUS_ConnessioniDB.CodOggetto;
                Funzione.CodificaInterna = tipiBUS_ConnessioniDB.CodificaInterna;
                Funzione.DescrizioneEstesa = tipiBUS_ConnessioniDB.TipologiaOggetto + " - " + tipiBUS_ConnessioniDB.DescrizioneEstesa;
                Funzione.IsNew = tipiBUS_ConnessioniDB.IsNew;
                Funzione.TipologiaOggetto = tipiBUS_ConnessioniDB.TipologiaOggetto;
                if (bTolower)
                {
                    Funzione.TipologiaOggetto = Funzione.TipologiaOggetto.ToLower();
                }
                return Funzione;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Builds a DB record from the current field values, the reverse of GetByDB.
        /// DescrizioneEstesa is copied unchanged, so an instance loaded through GetByDB carries the
        /// type prefix into the record. Errors are reported with the instance's senderPerGestore
        /// and give null.
        /// </summary>
        private BUS_CodificaInternaOggetti ValorizzaRecordByDB()
        {
            string NomeFunzione = "ValorizzaRecordByDB";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_CodificaInternaOggetti BusFunzioni = new BUS_CodificaInternaOggetti()
                {
                    CodificaInterna  = _CodificaInterna
                    ,
                    CodOggetto = _CodOggetto
                    ,
                    DescrizioneEstesa  = _DescrizioneEstesa
                    ,
                    IsNew  = _IsNew
                    ,
                    TipologiaOggetto = _TipologiaOggetto              
                };
                return BusFunzioni;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        #endregion 
        #endregion

        #endregion
    }
}
