using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsFE_ProviderDittaImp : Cls_Base
    {

        #region "proprietà statiche di classe"
        public static object senderStatico = null;
        private const string NomeClasse = "ClsFE_ProviderDittaImp";

        #endregion "proprietà statiche di classe"

        #region "Attributi privati"
        private int _CodiceProvider;
        private string _CodiceDittaImp;
        private bool _flAttivoFirma;
        private bool _flAttivoRicezione;
        private bool _flAttivoInvio;

        #endregion

        #region "Costruttore"

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsFE_ProviderDittaImp()
        {
        }

        /// <summary>
        /// costruttore
        /// </summary>
        public ClsFE_ProviderDittaImp(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion

        #region "Proprietà Pubbliche"
        /// <summary>
        /// Codice del Provider
        /// </summary>
        /// <value>The CodiceProvider.</value>
        public int CodiceProvider
        {
            get
            {
                return _CodiceProvider;
            }
            set
            {

                _CodiceProvider = value;

            }
        }


        public string CodiceDittaImp
        {
            get
            {
                return _CodiceDittaImp;
            }
            set
            {

                _CodiceDittaImp = value;

            }
        }


        public bool flAttivoFirma
        {
            get
            {
                return _flAttivoFirma;
            }
            set
            {

                _flAttivoFirma = value;

            }
        }

        public bool flAttivoRicezione
        {
            get
            {
                return _flAttivoRicezione;
            }
            set
            {

                _flAttivoRicezione = value;

            }
        }

        public bool flAttivoInvio
        {
            get
            {
                return _flAttivoInvio;
            }
            set
            {

                _flAttivoInvio = value;

            }
        }


        #endregion

        #region "Metodi Pubblici di classe per operazioni sul db"

        /// <summary>
        /// Valorizza classe (raw dati db) del ClsFE_ProviderDittaImp in questione
        /// </summary>
        /// <param name="db">db.</param>
        /// <returns>ClsFE_ProviderDittaImp.</returns>
		public static ClsFE_ProviderDittaImp GetDB(DB.FE_ProviderDittaImp db)
        {
            string NomeFunzione = "GetDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsFE_ProviderDittaImp oggetto = new ClsFE_ProviderDittaImp();
                oggetto.CodiceProvider = (int)db.CodiceProvider;
                oggetto.CodiceDittaImp = db.CodiceDittaImp;
                oggetto.flAttivoFirma = (db.flAttivoFirma == "S") ? true : false;
                oggetto.flAttivoRicezione = (db.flAttivoRicezione == "S") ? true : false;
                oggetto.flAttivoInvio = (db.flAttivoInvio == "S") ? true : false;

                return oggetto;

            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }
        /// <summary>
        /// valorizza classe db del ClsFE_ProviderDittaImp in questione
        /// </summary>
        /// <returns>DB.FE_ProviderDittaImp.</returns>
		public DB.FE_ProviderDittaImp ValorizzaRecordByDB()
        {
            // dichiarazioni
            string NomeFunzione = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return new DB.FE_ProviderDittaImp
                {

                    CodiceProvider = this.CodiceProvider,
                    CodiceDittaImp = this.CodiceDittaImp,
                    flAttivoFirma = (this.flAttivoFirma == true) ? "S" : "N",
                    flAttivoRicezione = (this.flAttivoRicezione == true) ? "S" : "N",
                    flAttivoInvio = (this.flAttivoInvio == true) ? "S" : "N",

                };
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// Valida la classe (e l'abbellimento visuale dei dati)
        /// </summary>
        /// <returns><c>true</c> in caso di successo, <c>false</c> in caso di fault</returns>
        private bool Valida()
        {
            // verifiche bloccanti su dati forniti dall'esterno
            return true;

        }


        /// <summary>
        /// Valida la classe (e l'abbellimento visuale dei dati)
        /// </summary>
        /// <returns><c>true</c> in caso di successo, <c>false</c> in caso di fault</returns>
        private bool ValidaCancellazione()
        {
            // verifiche bloccanti su dati forniti dall'esterno
            return true;
        }

        /// <summary>
        /// insert nel ClsFE_ProviderDittaImp
        /// </summary>
        /// <returns>il risultato dell'inserimento, -1 in caso di errore</returns>
        public int Insert()
        {
            // dichiarazioni
            string NomeFunzione = "Insert";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return -1;
                }

                return this.ValorizzaRecordByDB().Insert();

            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }

        /// <summary>
        /// update del ClsFE_ProviderDittaImp
        /// </summary>
        /// <param name="strError">string error.</param>
        /// <returns><c>true</c> se l'operazione è andata a buon fine, <c>false</c> in caso di errore</returns>
        public bool Update(ref string strError)
        {
            // dichiarazioni
            string NomeFunzione = "Update";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return false;
                }

                // salvo dati
                this.ValorizzaRecordByDB().Update();
                return true;
            }
            catch (Exception e)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati della consolle. Err: " + e.Message;
                return false;
            }
        }
        /// <summary>
        /// update del ClsFE_ProviderDittaImp  raw rapido NON INTERNO
        /// </summary>
        /// <returns>il risultato dell'aggiornamento, -1 in caso di errore</returns>
        public int Update()
        {
            // dichiarazioni
            string NomeFunzione = "Update";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!Valida())
                {
                    return -1;
                }

                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }
        /// <summary>
        /// delete del ClsFE_ProviderDittaImp
        /// </summary>
        /// <returns>il risultato della cancellazione, -1 in caso di errore</returns>
        public int Delete()
        {
            // dichiarazioni
            string NomeFunzione = "Delete";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // valorizza validazione
                if (!ValidaCancellazione())
                {
                    return -1;
                }

                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return -1;
            }
        }




        /// <summary>
        /// Metodo che restituisce una Collection di tutti i ClsFE_ProviderDittaImp presenti nel DB
        /// </summary>
        public static ClsFE_ProviderDittaImp_Collection GetAllCollection()
        {
            // dichiarazioni
            string NomeFunzione = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.FE_ProviderDittaImp_Collection objrawC = DB.FE_ProviderDittaImp.GetAllCollection();
                ClsFE_ProviderDittaImp_Collection objC = new ClsFE_ProviderDittaImp_Collection();

                if (objrawC != null)
                {
                    foreach (DB.FE_ProviderDittaImp obj in objrawC)
                    {
                        objC.Add(GetDB(obj));
                    }
                }

                return objC;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// Restituisce un determinato ClsFE_ProviderDittaImp identificato da una chiave primaria
        /// </summary>
		public static ClsFE_ProviderDittaImp GetByPk(int CodiceProvider, string CodiceDittaImp)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_ProviderDittaImp objDB = DB.FE_ProviderDittaImp.GetByPk(CodiceProvider, CodiceDittaImp);
                if (objDB != null)
                {
                    return GetDB(objDB);
                }
                return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// Restituisce il provider di ricezione della ditta.
        /// </summary>
        /// <param name="CodiceDittaImp">codice della ditta.</param>
        /// <param name="sErr">errori accumulati.</param>
        /// <returns>ClsFE_ProviderDittaImp.</returns>
        public static ClsFE_ProviderDittaImp GetProviderRicezioneByDitta(string CodiceDittaImp, ref string sErr)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_ProviderDittaImp objDB = DB.FE_ProviderDittaImp.GetProviderRicezioneByDitta(CodiceDittaImp);
                if (objDB != null)
                {
                    return GetDB(objDB);
                }
                return null;
            }
            catch (Exception e)
            {
                sErr += e;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        /// <summary>
        /// Restituisce il provider di invio della ditta.
        /// </summary>
        /// <param name="CodiceDittaImp">codice della ditta.</param>
        /// <returns>ClsFE_ProviderDittaImp.</returns>
        public static ClsFE_ProviderDittaImp GetProviderInvioByDitta(string CodiceDittaImp)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_ProviderDittaImp objDB = DB.FE_ProviderDittaImp.GetProviderInvioByDitta(CodiceDittaImp);
                if (objDB != null)
                {
                    return GetDB(objDB);
                }
                return null;
            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }

        #endregion

        #region "Collection"
        /// <summary>
        /// Collection di ClsFE_ProviderDittaImp
        /// </summary>
        [Serializable()]
        public class ClsFE_ProviderDittaImp_Collection : List<ClsFE_ProviderDittaImp>
        {
            /// <summary>
            /// The _totale righe per paginazione
            /// </summary>
            private int _totaleRighePerPaginazione;

            /// <summary>
            /// Initializes a new instance of the <see cref="ClsFE_ProviderDittaImp_Collection"/> class.
            /// </summary>
            public ClsFE_ProviderDittaImp_Collection() : base()
            {
            }

            /// <summary>
            /// Gestire incremento e variazione di questa per metterla a zero e riab per incrementare
            /// </summary>
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }
        #endregion
    }
}
