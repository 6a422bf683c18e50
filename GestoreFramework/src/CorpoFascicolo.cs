using System;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class CorpoFascicolo:Cls_Base
    {
        #region Variabili Private

        private const string NomeClasse = "CorpoFascicolo";
        public static Object senderStatico;
        private int? _CodFascicolo;
        private string _CodiceDitta;
        private int? _CodCategoria;
        private int? _ChiaveProspettiva;
        private string _DaFascicolazioneAutomatica;

        #endregion

        #region Costruttori
        public CorpoFascicolo(object sender)
            : base(sender)
        {
            senderPerGestore = sender;
        }
        public CorpoFascicolo()
        {
            senderPerGestore = null;
        }
        #endregion

        #region Proprietà
                /// <summary>
        /// codice del fascicolo
        /// </summary>
        public int? CodFascicolo
        {
            get { return _CodFascicolo; }
            set { _CodFascicolo = value; }
        }
        /// <summary>
        /// codice della ditta
        /// </summary>
        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        /// <summary>
        /// codice della categoria cablata
        /// </summary>
        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        /// <summary>
        /// servirà per collegare la prospettiva direttamente alla chiave primaria nella rend
        /// </summary>
        public int? ChiaveProspettiva
        {
            get { return _ChiaveProspettiva; }
            set { _ChiaveProspettiva = value; }
        }
        /// <summary>
        /// true, O 'S' per sapere se è relativo alla procedura di fascicolazione automatica 
        /// oppure No o 'N' se è stato aggiunto con la procedura corrente "o compreso dal pulsante fascicolo ma non dalla fascicolazione automatica
        /// </summary>
        public string DaFascicolazioneAutomatica
        {
            get { return _DaFascicolazioneAutomatica; }
            set { _DaFascicolazioneAutomatica = value; }
        }
        #endregion

        #region Functions
        /// <summary>
        /// funzione per creare l'oggetto db dall'oggetto businnes
        /// </summary>
        /// <returns>L'oggetto database</returns>
        public DB.Fascicoli_Corpo GetCorpoByBF()
        {
            string strName = "GetCorpoByBF";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                DB.Fascicoli_Corpo t = new DB.Fascicoli_Corpo();
                t.ChiaveProspettiva = ChiaveProspettiva;
                t.CodFascicolo = CodFascicolo;
                t.CodiceDitta = CodiceDitta;
                t.CodProspettiva = CodCategoria;
                t.DaFascicolazioneAutomatica = DaFascicolazioneAutomatica;     
                return t;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// Restituisce la lista di tutti  i fascicoli associati  al documento
        /// </summary>
        /// <param name="codCategoria">codice della cetegoria cablata</param>
        /// <param name="codDocumento">codice  del documento</param>
        /// <returns>La collection di tutti i fascicoli  associati  al documento</returns>
        public static CorpoFascicoli_Collection GetByDocumento(object codCategoria, object codDocumento)
        {
            string strName = "GetByDocumento";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicoli_Collection coll = new CorpoFascicoli_Collection();
                DB.Fascicoli_Corpo_Collection corposenderPerGestore = DB.Fascicoli_Corpo.GetByDocumento(codCategoria, codDocumento, ClsFramework.CodiceDitta);
                if (corposenderPerGestore != null)
                {
                    foreach (DB.Fascicoli_Corpo t in corposenderPerGestore)
                    {
                        coll.Add(GetCorpoDB(t));
                    }
                }
                return coll;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// Restituisce la lista di tutti  i corpi  dei fascicoli associati  alla categoria cablata
        /// </summary>
        /// <param name="codCategoria">codice della cetegoria cablata</param>
        /// <param name="codiceDitta">codice della ditta</param>
        /// <returns>La collection</returns>
        public static CorpoFascicoli_Collection GetByCodiceCategoria(object codCategoria, object codiceDitta)
        {
            string strName = "GetByCodice";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicoli_Collection coll = new CorpoFascicoli_Collection();
                foreach (DB.Fascicoli_Corpo t in DB.Fascicoli_Corpo.GetByCodCategoriaCodiceDitta(codCategoria, codiceDitta))
                {
                    coll.Add(GetCorpoDB(t));
                }
                return coll;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// Restituisce la lista di tutti  i corpi  dei fascicoli associati  al codice
        /// </summary>
        /// <param name="codice">codice</param>
        /// <param name="codiceDitta">codice della ditta</param>
        /// <returns>La collection</returns>
        public static CorpoFascicoli_Collection GetByCodice(object codice, object codiceDitta)
        {
            string strName = "GetByCodice";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicoli_Collection coll = new CorpoFascicoli_Collection();
                DB.Fascicoli_Corpo_Collection corposenderPerGestore = DB.Fascicoli_Corpo.GetByCodice(codice, codiceDitta);
                if (corposenderPerGestore != null)
                {
                    foreach (DB.Fascicoli_Corpo t in corposenderPerGestore)
                    {
                        coll.Add(GetCorpoDB(t));
                    }
                }
                return coll;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// Restituisce la lista di tutti i corpi dei fascicoli automatici , relativi a prima nota contabile, collegati al record passato
        /// </summary>
        /// <param name="CodiceFascicolo"></param>
        /// <param name="dataRegistrazione"></param>
        /// <param name="numeroRegistrazione"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="AziendaBusiness"></param>
        /// <returns></returns>
        public static CorpoFascicoli_Collection GetAutomaticiDaPrimaNotaByCodiceFascicolo(object CodiceFascicolo, object dataRegistrazione, object numeroRegistrazione, object codiceDitta, object AziendaBusiness)
        {
            string strName = "GetAutomaticiDaPrimaNotaByCodiceFascicolo";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicoli_Collection coll = new CorpoFascicoli_Collection();
                DB.Fascicoli_Corpo_Collection corposenderPerGestore = DB.Fascicoli_Corpo.GetAutomaticiDaPrimaNotaByCodiceFascicolo(CodiceFascicolo, dataRegistrazione,
                                                                                                                               numeroRegistrazione, codiceDitta,
                                                                                                                               AziendaBusiness);
                if (corposenderPerGestore == null)
                    return null;

                foreach (DB.Fascicoli_Corpo t in corposenderPerGestore)
                {
                    coll.Add(GetCorpoDB(t));

                }

                return coll;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// Restituisce la lista di tutti i corpi dei fascicoli automatici collegati al record passato
        /// </summary>
        /// <param name="CodiceFascicolo"></param>
        /// <returns></returns>
        public static CorpoFascicoli_Collection GetAutomaticiByCodiceFascicolo(object CodiceFascicolo)
        {
            string strName = "GetByCodice";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicoli_Collection coll = new CorpoFascicoli_Collection();
                DB.Fascicoli_Corpo_Collection corposenderPerGestore = DB.Fascicoli_Corpo.GetAutomaticiByCodiceFascicolo(CodiceFascicolo);
                if (corposenderPerGestore == null)
                    return null;
                
                foreach (DB.Fascicoli_Corpo t in corposenderPerGestore)
                {
                    coll.Add(GetCorpoDB(t));
                   
                }
                
                return coll;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(),ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// funzione per creare l'oggetto legato al database
        /// </summary>
        /// <param name="t">oggetto database</param>
        /// <returns>L'oggetto bussines corrispondente</returns>
        private static CorpoFascicolo GetCorpoDB(DB.Fascicoli_Corpo t)
        {
            string strName = "GetCorpoDB";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                return new CorpoFascicolo(null)
                {
                    _ChiaveProspettiva = t.ChiaveProspettiva,
                    _CodCategoria = t.CodProspettiva,
                    _CodFascicolo = t.CodFascicolo,
                    _CodiceDitta = t.CodiceDitta,
                    _DaFascicolazioneAutomatica = t.DaFascicolazioneAutomatica

                };
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        /// <summary>
        /// Restituisce un record dal fascicolo, cod categoria e tipo utente
        /// </summary>
        /// <returns>Un record valorizzato o vuoto se non viene trovato</returns>
        public static CorpoFascicolo GetByPk(object codFascicolo, object codCategoria, object codice)
        {
            string strName = "GetByPk";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicolo t = new CorpoFascicolo(null);
                DB.Fascicoli_Corpo Corpo = DB.Fascicoli_Corpo.GetByPk(codFascicolo, codCategoria, codice);
                if (Corpo != null)
                {
                    t._ChiaveProspettiva = Corpo.ChiaveProspettiva;
                    t._CodCategoria = Corpo.CodProspettiva;
                    t._CodFascicolo = Corpo.CodFascicolo;
                    t._CodiceDitta = Corpo.CodiceDitta;
                    t._DaFascicolazioneAutomatica = Corpo.DaFascicolazioneAutomatica;

                }
                return t;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }

        /// <summary>
        /// Restituisce un record dal fascicolo, cod categoria e tipo utente
        /// </summary>
        /// <returns>Un record valorizzato o null se non viene trovato</returns>
        public static CorpoFascicolo GetByPkFascicolo(object codFascicolo, object codCategoria, object codicedocumento)
        {
            string strName = "GetByPk";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                CorpoFascicolo t = new CorpoFascicolo(null);
                DB.Fascicoli_Corpo Corpo = DB.Fascicoli_Corpo.GetByPk(codFascicolo, codCategoria, codicedocumento, ClsFramework.CodiceDitta);
                if (Corpo != null)
                {
                    t._ChiaveProspettiva = Corpo.ChiaveProspettiva;
                    t._CodCategoria = Corpo.CodProspettiva;
                    t._CodFascicolo = Corpo.CodFascicolo;
                    t._CodiceDitta = Corpo.CodiceDitta;
                    t._DaFascicolazioneAutomatica = Corpo.DaFascicolazioneAutomatica;

                }
                else
                {
                    return null;//NON  è COLLEGATO AL DOCUMENTO
                }
                return t;
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return null;
            }
        }
        #endregion

        #region DA BF in DB
        /// <summary>
        /// Inserimento del corpo del fascicolo
        /// </summary>
        /// <returns>1 se ok, 0 se ko</returns>
        public int Insert()
        {
            string strName = "Insert";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                return GetCorpoByBF().Insert();
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        /// <summary>
        /// Aggiornamento del corpo del fascicolo
        /// </summary>
        /// <returns>1 se ok, 0 se ko</returns>
        public int Update()
        {
            string strName = "Update";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                return GetCorpoByBF().Update();
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        /// <summary>
        /// Cancellazione del corpo del fascicolo
        /// </summary>
        /// <returns>1 se ok, 0 se ko</returns>
        public int Delete()
        {
            string strName = "Delete";
            string strNameclasse = NomeClasse;
            string strMetodo = Cls_Base.GetChiamante(strNameclasse, strName);
            try
            {
                return GetCorpoByBF().Delete();
            }
            catch (Exception errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, strMetodo, errore.ToString(), ClsStrutture.enumTipoErrore.FATALE);
                return 0;
            }
        }
        #endregion
    }
}
