/*
 * Maps provider parameter definitions between the DB.FE_ProviderParametri record and this business
 * object, and passes inserts, updates, deletes and reads on to that record type. Reads go through
 * the static loaders, which fetch DB records and convert each one with GetDB. Writes build a fresh
 * DB record from the current properties with ValorizzaRecordByDB and call the matching method on
 * it. The encryption flag is a bool here and an "S"/"N" string in the record, so the two
 * conversions must stay mirror images. Failures are reported through ClsGestioneMessaggi and come
 * back as null, -1 or false instead of being thrown.
 */
using System;
using System.Web;
using System.Runtime.Caching;
using System.Collections.Generic;
using DB;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsFE_ProviderParametri : Cls_Base
    {
        /// <summary>
        /// Static, so every instance and thread shares one sender. GetDB reports its errors against
        /// it because a static method has no instance sender.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsFE_ProviderParametri";
        #region Costruttori
        public ClsFE_ProviderParametri()
            : base() { }
        public ClsFE_ProviderParametri(object senderPerGestore)
            : base(senderPerGestore) { }
        #endregion
        #region Class properties

        /// <summary>
        /// Not nullable here, while GetDB reads the record's value through .Value.
        /// </summary>
        private int _CodiceProvider;
        private string _Parametro;
        private string _DescrizioneParametro;
        private string _Tipo;
        /// <summary>
        /// True only when the stored flag is exactly "S"; see GetDB for the mapping.
        /// </summary>
        private bool _flCriptato;
    
        public int CodiceProvider
        {
            get { return _CodiceProvider; }
            set { _CodiceProvider = value; }
        }
    
        public string Parametro
        {
            get { return _Parametro; }
            set { _Parametro = value; }
        }
    
        public string DescrizioneParametro
        {
            get { return _DescrizioneParametro; }
            set { _DescrizioneParametro = value; }
        }
    
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
    
        public bool flCriptato
        {
            get { return _flCriptato; }
            set { _flCriptato = value; }
        }
    
        #endregion
        #region Metodi di class
        /// <summary>
        /// Builds a business object from a DB record, or raises a fatal error and returns null. A
        /// null CodiceProvider in the record makes .Value throw, and a null db argument throws on
        /// the first member access; both end in the catch. The flag maps "S" to true and every
        /// other value, null and lowercase "s" included, to false. So a stored "s" read here and
        /// saved again through ValorizzaRecordByDB is written back as "N".
        /// </summary>
        public static ClsFE_ProviderParametri GetDB( FE_ProviderParametri db)
        {
            const string NomeFunzione = "GetDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsFE_ProviderParametri cls = new ClsFE_ProviderParametri()
                {
                     CodiceProvider = db.CodiceProvider.Value,
                     Parametro = db.Parametro,
                     DescrizioneParametro = db.DescrizioneParametro,
                     Tipo = db.Tipo,
                    flCriptato = (db.flCriptato == "S") ? true : false,
                };
                return cls;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }
        /// <summary>
        /// Copies the properties into a new DB record for the write methods. The flag becomes "S"
        /// when true and "N" otherwise, so these are the only two values written from here.
        /// </summary>
        public DB.FE_ProviderParametri ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_ProviderParametri rec = new DB.FE_ProviderParametri()
                {
                    CodiceProvider = CodiceProvider,
                    Parametro = Parametro,
                    DescrizioneParametro = DescrizioneParametro,
                    Tipo = Tipo,
                    flCriptato = flCriptato ? "S" : "N",
                };
                return rec;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }

        /// <summary>
        /// Returns true for every instance, so Insert and both Update overloads never stop at
        /// validation.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true for every instance, so Delete always reaches the record's Delete.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }
        /// <summary>
        /// Returns the record's Insert result. Returns -1 when validation fails or when an
        /// exception is caught and reported as fatal.
        /// </summary>
        public int Insert()
        {
            const string nomeFunzione = "Insert";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Insert(); ;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }

        /// <summary>
        /// Unlike the int overload, this does not send failures to ClsGestioneMessaggi; it appends
        /// the exception message to whatever strError already holds. The record's Update result is
        /// discarded, so true only means that no exception was thrown.
        /// </summary>
        public bool Update(ref string strError)
        {
            const string nomeFunzione = "Update";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return false; ;
                this.ValorizzaRecordByDB().Update();
                return true;
            }
            catch (Exception e)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + e.Message;
                return false;
            }
        }
        /// <summary>
        /// Returns the record's Update result, or -1 after a failed validation or a caught
        /// exception reported as fatal.
        /// </summary>
        public int Update()
        {
            const string nomeFunzione = "Update";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        /// <summary>
        /// Deletes through a record rebuilt from the current properties. Returns its result, or -1
        /// on a caught exception.
        /// </summary>
        public int Delete()
        {
            const string nomeFunzione = "Delete";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (this.ValidaCancellazione())
                    return this.ValorizzaRecordByDB().Delete(); ;
                return -1;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }

        /// <summary>
        /// Loads every parameter definition. An empty collection means the data layer returned null
        /// or no rows, while null means an exception was caught. A record that GetDB fails to
        /// convert is added as a null entry, not skipped.
        /// </summary>
        public static ClsFE_ProviderParametri_Collection GetAllCollection()
        {
            const string nomeFunzione = "GetAllCollection";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                DB.FE_ProviderParametri_Collection coll = DB.FE_ProviderParametri.GetAllCollection();
                ClsFE_ProviderParametri_Collection collRet = new ClsFE_ProviderParametri_Collection();
                if (coll != null)
                {
                    foreach (DB.FE_ProviderParametri rec in coll)
                    {
                        collRet.Add(ClsFE_ProviderParametri.GetDB(rec));
                    }
                }
                return collRet;
            }
            catch (Exception e)
            {
                // Errors here are raised with a null sender, not senderStatico.
                ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }

        /// <summary>
        /// Converts records the same way as GetAllCollection; the data layer method does all the
        /// filtering by provider code and bInvio.
        /// </summary>
        public static ClsFE_ProviderParametri_Collection GetAllCollectionByProvider(int codProvider, bool bInvio)
        {
            const string nomeFunzione = "GetAllCollectionByProvider";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                DB.FE_ProviderParametri_Collection coll = DB.FE_ProviderParametri.GetAllCollectionByProvider(codProvider, bInvio);
                   
                ClsFE_ProviderParametri_Collection collRet = new ClsFE_ProviderParametri_Collection();
                if (coll != null)
                {
                    foreach (DB.FE_ProviderParametri rec in coll)
                    {
                        collRet.Add(ClsFE_ProviderParametri.GetDB(rec));
                    }
                }
                return collRet;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }

        /// <summary>
        /// Returns null both when no record matches and when the lookup throws; only the raised
        /// error tells the two apart.
        /// </summary>
        public static ClsFE_ProviderParametri GetByPk(int CodiceProvider, string Parametro)
        {
            const string strFunzione = "GetByPk";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, strFunzione);
            try
            {
                DB.FE_ProviderParametri rec = DB.FE_ProviderParametri.GetByPk(CodiceProvider, Parametro);
                if (rec != null)
                {
                    return ClsFE_ProviderParametri.GetDB(rec);
                }
                return null;
            }
            catch (Exception e) { ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale); return null; }
        }
        #endregion
        /// <summary>
        /// Serializable list of converted parameters. No loader here sets
        /// TotaleRighePerPaginazione, so it stays 0 on their results.
        /// </summary>
        [Serializable()]
        public class ClsFE_ProviderParametri_Collection : System.Collections.Generic.List<ClsFE_ProviderParametri>
        {
            private int _totaleRighePerPaginazione;

            public ClsFE_ProviderParametri_Collection()
                : base()
            {
            }

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
    }

}
