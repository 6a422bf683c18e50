using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    /// <summary>
    /// Classe dei Provider. 
    /// </summary>
    public class ClsFE_Provider : Cls_Base
    {

        #region "proprietà statiche di classe"
        public static object senderStatico = null;
        private const string NomeClasse = "ClsFE_Provider";

        #endregion "proprietà statiche di classe"

        #region "Attributi privati"
        private int _Codice;
        private string _Descrizione;
        private bool _flServizioFirma;
        private bool _flServizioInvio;
        private bool _flServizioRicezione;
        private string _classe = "";

        #endregion

        #region "Costruttore"

        /// <summary>
        /// Costruttore
        /// </summary>
        public ClsFE_Provider()
        {
        }

        /// <summary>
        /// costruttore
        /// </summary>
        public ClsFE_Provider(object senderPerGestore) : base(senderPerGestore)
        {
        }
        #endregion

        #region "Proprietà Pubbliche"
        /// <summary>
        /// Codice del Provider
        /// </summary>
        /// <value>The codice.</value>
        public int Codice
        {
            get
            {
                return _Codice;
            }
            set
            {

                _Codice = value;

            }
        }

        /// <summary>
        /// Descrizione del Provider
        /// </summary>
        /// <value>The descrizione.</value>
        public string Descrizione
        {
            get
            {
                return _Descrizione;
            }
            set
            {

                _Descrizione = value;

            }
        }

        /// <summary>
        /// Flag che identifica se il Servizio di firma è attivo per un dato Provider
        /// </summary>
        /// <value><c>true</c> if fl servizio firma; otherwise, <c>false</c>.</value>
        public bool flServizioFirma
        {
            get
            {
                return _flServizioFirma;
            }
            set
            {

                _flServizioFirma = value;

            }
        }

        /// <summary>
        /// Flag che identifica se il Servizio di invio è attivo per un dato Provider
        /// </summary>
        /// <value><c>true</c> if fl servizio invio; otherwise, <c>false</c>.</value>
        public bool flServizioInvio
        {
            get
            {
                return _flServizioInvio;
            }
            set
            {

                _flServizioInvio = value;

            }
        }

        /// <summary>
        /// Flag che identifica se il Servizio di ricezione è attivo per un dato Provider
        /// </summary>
        /// <value><c>true</c> if fl servizio ricezione; otherwise, <c>false</c>.</value>
        public bool flServizioRicezione
        {
            get
            {
                return _flServizioRicezione;
            }
            set
            {

                _flServizioRicezione = value;

            }
        }

        /// <summary>
        /// Classe di riferimento del Provider
        /// </summary>
        /// <value>The classe.</value>
        public string classe
        {
            get
            {
                return _classe;
            }
            set
            {

                _classe = value;

            }
        }

        #endregion

        #region "Metodi Pubblici di classe per operazioni sul db"

        /// <summary>
        /// Valorizza classe (raw dati db) del provider in questione
        /// </summary>
        /// <param name="db">db.</param>
        /// <returns>ClsFE_Provider.</returns>
		public static ClsFE_Provider GetDB(DB.FE_Provider db)
        {
            string NomeFunzione = "GetDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsFE_Provider oggetto = new ClsFE_Provider();
                oggetto.Codice = (int)db.Codice;
                oggetto.Descrizione = db.Descrizione;
                oggetto.flServizioFirma = (db.flServizioFirma == "S") ? true : false;
                oggetto.flServizioInvio = (db.flServizioInvio == "S") ? true : false;
                oggetto.flServizioRicezione = (db.flServizioRicezione == "S") ? true : false;
                oggetto.classe = db.classe;

                return oggetto;

            }
            catch (Exception e)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.FATAL);
                return null;
            }
        }
        /// <summary>
        /// valorizza classe db del provider in questione
        /// </summary>
        /// <returns>DB.FE_Provider.</returns>
		public DB.FE_Provider ValorizzaRecordByDB()
        {
            // dichiarazioni
            string NomeFunzione = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                return new DB.FE_Provider
                {
                    Codice = this.Codice,
                    Descrizione = this.Descrizione,
                    flServizioFirma = (this.flServizioFirma == true) ? "S" : "N",
                    flServizioInvio = (this.flServizioInvio == true) ? "S" : "N",
                    flServizioRicezione = (this.flServizioRicezione == true) ? "S" : "N",
                    classe = this.classe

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
        /// insert nel provider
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
        /// update del provider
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
        /// update del provider  raw rapido NON INTERNO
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
        /// delete del Provider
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
        /// Metodo che restituisce una Collection di tutti i Provider presenti nel DB
        /// </summary>
        public static ClsFE_Provider_Collection GetAllCollection()
        {
            // dichiarazioni
            string NomeFunzione = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                DB.FE_Provider_Collection objrawC = DB.FE_Provider.GetAllCollection();
                ClsFE_Provider_Collection objC = new ClsFE_Provider_Collection();

                if (objrawC != null)
                {
                    foreach (DB.FE_Provider obj in objrawC)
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
        /// Restituisce un determinato Provider identificato da una chiave primaria
        /// </summary>
		public static ClsFE_Provider GetByPk(int CodiceProvider)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_Provider objDB = DB.FE_Provider.GetByPk(CodiceProvider);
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
        /// Restituisce il Provider identificato dalla descrizione
        /// </summary>
        /// <param name="DescProvider">descrizione del provider.</param>
        /// <returns>ClsFE_Provider.</returns>

        public static ClsFE_Provider GetByDescrizione(string DescProvider)
        {
            // dichiarazioni
            string NomeFunzione = "GetByPk";
            string chiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_Provider objDB = DB.FE_Provider.GetByDescrizione(DescProvider);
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
        /// Collection di provider FE
        /// </summary>
        [Serializable()]
        public class ClsFE_Provider_Collection : List<ClsFE_Provider>
        {
            /// <summary>
            /// The _totale righe per paginazione
            /// </summary>
            private int _totaleRighePerPaginazione;

            /// <summary>
            /// Initializes a new instance of the <see cref="ClsFE_Provider_Collection"/> class.
            /// </summary>
            public ClsFE_Provider_Collection() : base()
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
