/*
 * Maps rows of the AS_ImprontaInf_TipiDocumento table, each holding a code, a description and an
 * XML tag value, into ClsASImprontaInfTipiDocumento objects. Two readers ask the DB layer for
 * records: one for the whole table, the other filtered by fiscal year, company code and company
 * registry code. Both turn each record into an object through GetByDB. NumDocAssociati is not part
 * of the table, and both readers leave it at 0. Errors are caught and reported through
 * ClsGestioneMessaggi.GeneraErrore, after which the reader returns null.
 */
using System;
using AccessoDB;

namespace GestoreFramework
{
    /// <summary>
    /// Classe gestione della tabella AS_ImprontaInf_TipiDocumento
    /// </summary>
    public class ClsASImprontaInfTipiDocumento:Cls_Base
    {
        private const string NomeClasse = "ClsASImprontaInfTipiDocumento";
        /// <summary>
        /// Sender for the static reader's error messages; it stays null until a caller assigns it.
        /// </summary>
        public static object senderStatico;

        #region Costruttori
        public ClsASImprontaInfTipiDocumento()
        {            
        }

        public ClsASImprontaInfTipiDocumento(object senderPerGestore)
            : base(senderPerGestore)
        {
        }
        #endregion

        #region Proprietà
        /// <summary>
        /// Backing fields are assigned directly by GetByDB, bypassing the property setters.
        /// </summary>
        private Int16? _codice;
        private string _descrizione;
        private string _valoreTagXml;
              
        public Int16? Codice
        {
            get { return _codice; }
            set { _codice = value; }
        }
        public string Descrizione
        {
            get { return _descrizione; }
            set { _descrizione = value; }
        }
        public string ValoreTagXml
        {
            get { return _valoreTagXml; }
            set { _valoreTagXml = value; }
        }
        #endregion

        #region variabili non legate alla tabella sul DB
        /// <summary>
        /// Numero di documenti generati dell'ultima impronta informatica associati al tipo
        /// </summary>
        public int NumDocAssociati { get; set; }
        #endregion

        #region Metodi

        /// <summary>
        /// Ritorna la lista di tutti i tipi di documento della tabella AS_ImprontaInf_TipiDocumento 
        /// </summary>
        public ClsASImprontaInfTipiDocumento_Collection GetAllCollection()
        {
            // Unlike the filtered reader, this is an instance method, so a caller needs an object,
            // and errors go through that object's senderPerGestore.
            string Metodo = "GetAllCollection";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.AS_ImprontaInf_TipiDocumento_Collection lstRecords = DB.AS_ImprontaInf_TipiDocumento.GetAllCollection();
                ClsASImprontaInfTipiDocumento_Collection lstClasse = new ClsASImprontaInfTipiDocumento_Collection();

                foreach (DB.AS_ImprontaInf_TipiDocumento Tmp_record in lstRecords)
                {
                    // Each DB record becomes a new object, in the same order as the DB collection.
                    lstClasse.Add(GetByDB(Tmp_record));
                }

                return lstClasse;
            } 
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, MethodDescription, Err.ToString());
                return null;
            }
        }

        //copia i campi della classe database nella classe ClsASImprontaInfTipiDocumento
        private static ClsASImprontaInfTipiDocumento GetByDB(DB.AS_ImprontaInf_TipiDocumento obj_db)
        {
            // Copies the three table fields only; NumDocAssociati is not set and keeps its default
            // of 0.
            return new ClsASImprontaInfTipiDocumento()
            {
               _codice=obj_db.Codice,
               _descrizione=obj_db.Descrizione,
               _valoreTagXml=obj_db.ValoreTagXml
            };
        }

        /// <summary>
        /// Restituisce la lista ristretta dei tipi documento, previsti per Impronta Informatica da presentare,
        /// corrispondenti a quelli che dovranno essere presentati
        /// </summary>
        public static ClsASImprontaInfTipiDocumento_Collection GetListaTipiDocImprontaInfPerGenerazImprontaInformatica(int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf)
        {
            string Metodo = "GetListaTipiDocImprontaInfPerGenerazImprontaInformatica";
            string MethodName = NomeClasse + "." + Metodo;
            string MethodDescription = Cls_Base.GetChiamante(NomeClasse, Metodo);

            try
            {
                // The fiscal year and both codes are passed unchanged; the DB method decides which
                // types are returned.
                DB.AS_ImprontaInf_TipiDocumento_Collection lstRecords = DB.AS_ImprontaInf_TipiDocumento.GetListaTipiDocImprontaInfPerGenerazImprontaInformatica(annoFiscale, codiceDitta, codAnagrafeDittaImprInf);
                ClsASImprontaInfTipiDocumento_Collection lstClasse = new ClsASImprontaInfTipiDocumento_Collection();

                // A null result from the DB layer gives an empty list, while a caught exception
                // gives null.
                if (lstRecords != null)
                {
                    foreach (DB.AS_ImprontaInf_TipiDocumento Tmp_record in lstRecords)
                    {
                        lstClasse.Add(GetByDB(Tmp_record));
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
        #endregion
    }
}
