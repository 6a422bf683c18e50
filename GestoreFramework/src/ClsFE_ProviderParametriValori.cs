/*
 * Maps per-company values of provider parameters between DB.FE_ProviderParametriValori and this
 * business object, following the same path as the parameter definitions. Static loaders convert DB
 * records through GetDB. Writes build a new record from the properties with ValorizzaRecordByDB
 * and call its Insert, Update or Delete. GetByPk finds a value by DittaImprontaInf, CodiceProvider
 * and Parametro, and errors are reported through ClsGestioneMessaggi and returned as null, -1 or
 * false.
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
    public class ClsFE_ProviderParametriValori : Cls_Base
    {
        /// <summary>
        /// Static sender shared by all instances; GetDB reports its failures against it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsFE_ProviderParametriValori";
        #region Costruttori
        public ClsFE_ProviderParametriValori()
            : base() { }
        public ClsFE_ProviderParametriValori(object senderPerGestore)
            : base(senderPerGestore) { }
        #endregion
        #region Class properties

        private string _DittaImprontaInf;
        /// <summary>
        /// Nullable and copied as is in both directions, so a missing provider code reaches the
        /// other side as null instead of throwing on .Value.
        /// </summary>
        private int? _CodiceProvider;
        private string _Parametro;
        private string _Valore;
        private bool _IsNew;
    
        public string DittaImprontaInf
        {
            get { return _DittaImprontaInf; }
            set { _DittaImprontaInf = value; }
        }
    
        public int? CodiceProvider
        {
            get { return _CodiceProvider; }
            set { _CodiceProvider = value; }
        }
    
        public string Parametro
        {
            get { return _Parametro; }
            set { _Parametro = value; }
        }
    
        public string Valore
        {
            get { return _Valore; }
            set { _Valore = value; }
        }
    
        #endregion
        #region Metodi di class
        /// <summary>
        /// Copies the four fields with no transformation. A null db argument throws on the first
        /// member access and ends in the catch, which returns null.
        /// </summary>
        public static ClsFE_ProviderParametriValori GetDB( FE_ProviderParametriValori db)
        {
            const string NomeFunzione = "GetDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsFE_ProviderParametriValori cls = new ClsFE_ProviderParametriValori()
                {
                     DittaImprontaInf = db.DittaImprontaInf,
                     CodiceProvider = db.CodiceProvider,
                     Parametro = db.Parametro,
                     Valore = db.Valore,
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
        /// Builds the record the write methods act on. Valore is passed as held, null included.
        /// </summary>
        public DB.FE_ProviderParametriValori ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_ProviderParametriValori rec = new DB.FE_ProviderParametriValori()
                {
                    DittaImprontaInf = DittaImprontaInf,
                    CodiceProvider = CodiceProvider,
                    Parametro = Parametro,
                    Valore = Valore,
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
        /// Returns true for every instance, so validation never blocks Insert or Update.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true for every instance, so Delete always reaches the record.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }
        /// <summary>
        /// Returns the record's Insert result, or -1 after a caught exception, which is reported as
        /// fatal against the instance sender.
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
        /// Appends the exception message to strError instead of raising an error. Returns true
        /// whenever no exception occurs, whatever the record's Update returns.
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
        /// Returns the record's Update result, or -1 after a caught exception reported as fatal.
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
        /// Returns an empty collection when the data layer gives null or no rows, and null on an
        /// exception. A record that GetDB cannot convert goes in as a null entry.
        /// </summary>
        public static ClsFE_ProviderParametriValori_Collection GetAllCollection()
        {
            const string nomeFunzione = "GetAllCollection";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                DB.FE_ProviderParametriValori_Collection coll = DB.FE_ProviderParametriValori.GetAllCollection();
                ClsFE_ProviderParametriValori_Collection collRet = new ClsFE_ProviderParametriValori_Collection();
                if (coll != null)
                {
                    foreach (DB.FE_ProviderParametriValori rec in coll)
                    {
                        collRet.Add(ClsFE_ProviderParametriValori.GetDB(rec));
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
        /// CodiceProvider is a plain int here, although the property is nullable. Returns null both
        /// for no match and for a caught exception.
        /// </summary>
        public static ClsFE_ProviderParametriValori GetByPk(string DittaImprontaInf, int CodiceProvider, string Parametro)
        {
            const string strFunzione = "GetByPk";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, strFunzione);
            try
            {
                DB.FE_ProviderParametriValori rec = DB.FE_ProviderParametriValori.GetByPk(DittaImprontaInf, CodiceProvider, Parametro);
                if (rec != null)
                {
                    return ClsFE_ProviderParametriValori.GetDB(rec);
                }
                return null;
            }
            catch (Exception e) { ClsGestioneMessaggi.GeneraErrore(null, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale); return null; }
        }
        #endregion
        /// <summary>
        /// List of converted values; GetAllCollection leaves TotaleRighePerPaginazione at 0.
        /// </summary>
        [Serializable()]
        public class ClsFE_ProviderParametriValori_Collection : System.Collections.Generic.List<ClsFE_ProviderParametriValori>
        {
            private int _totaleRighePerPaginazione;

            public ClsFE_ProviderParametriValori_Collection()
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
