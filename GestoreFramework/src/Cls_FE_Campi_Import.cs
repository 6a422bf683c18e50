/*
 * Holds one import-field definition (code, description, XPath string, field type, length,
 * separator and separator index) and moves it to and from DB.FE_Campi_Import records. Write
 * methods build a fresh record from the current property values through ValorizzaRecord and call
 * its Insert, Update or Delete. Read methods fetch records and turn each one into a new
 * Cls_FE_Campi_Import through ValorizzaClasseByDB, collecting lists in
 * Cls_FE_Campi_Import_Collection. Write failures are appended to the caller's error string and
 * signalled by false. Read failures are passed to ClsGestioneMessaggi.GeneraErrore and give null.
 */
using GestoreMessaggi;
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class Cls_FE_Campi_Import: Cls_Base
    {
        /// <summary>
        /// GetByPk looks records up by this value, and ValorizzaRecord carries it into every record
        /// it builds; it stays 0 if a loaded record has no value for it.
        /// </summary>
        private int _FE_Codice_Campo;
        private string _Descizione;
        private string _XPathNavigator;
        private string _TipoCampo;
        /// <summary>
        /// Stays 0 when the loaded record's LunghezzaCampo has no value, because
        /// ValorizzaClasseByDB only copies values that are present.
        /// </summary>
        private int _LunghezzaCampo;
        private string _Separatore;
        /// <summary>
        /// Same rule as LunghezzaCampo: a record without a value leaves this at 0.
        /// </summary>
        private int _IndiceSeparatore;



        /// <summary>
        /// Each method passes this, together with its own name, to GetChiamante; the static readers
        /// use the returned string as the sender of their error reports.
        /// </summary>
        private const string NomeClasse = "Cls_FE_Campi_Import"; //DA SCRIVERE SU OGNI CLASSE
        #region  public Properties

        public int FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set { _FE_Codice_Campo = value; }
        }
        public string Descizione
        {
            get { return _Descizione; }
            set { _Descizione = value; }
        }
        public string XPathNavigator
        {
            get { return _XPathNavigator; }
            set { _XPathNavigator = value; }
        }
        public string TipoCampo
        {
            get { return _TipoCampo; }
            set { _TipoCampo = value; }
        }
        public int LunghezzaCampo
        {
            get { return _LunghezzaCampo; }
            set { _LunghezzaCampo = value; }
        }
        public string Separatore
        {
            get { return _Separatore; }
            set { _Separatore = value; }
        }
        public int IndiceSeparatore
        {
            get { return _IndiceSeparatore; }
            set { _IndiceSeparatore = value; }
        }
        #endregion public Properties


        #region Constructors & Disposers

        // Defaut constructor (required for serialization)
        public Cls_FE_Campi_Import()
        {

        }


        // Constructor that takes a senderPerGestore objects
        public Cls_FE_Campi_Import(object senderPerGestore)
                : base(senderPerGestore)
        {
        }
        #endregion Constructors & Disposers

        #region Mapping DB
        /// <summary>
        /// Valorizzo i campi dell'entity 
        /// </summary>
        /// <returns></returns>
        private DB.FE_Campi_Import ValorizzaRecord()
        {
            // A new record is built on every call, so no record is kept between Insert, Update and
            // Delete. Strings that were never set go across as null, and ints that were never set
            // go across as 0.
            return new DB.FE_Campi_Import
            {
                Descizione = Descizione,
                FE_Codice_Campo = FE_Codice_Campo,
                XPathNavigator = XPathNavigator,
                TipoCampo = TipoCampo,
                LunghezzaCampo = LunghezzaCampo,
                Separatore = Separatore,
                IndiceSeparatore = IndiceSeparatore
            };
        }
        /// <summary>
        /// Valorizzo i campi della classe direttamente dall' entity
        /// </summary>
        /// <param name="objDb"></param>
        /// <returns></returns>
        private static Cls_FE_Campi_Import ValorizzaClasseByDB(DB.FE_Campi_Import objDb)
        {
            // objDb must not be null; both callers check this first. Nullable ints without a value
            // are skipped, so the property keeps its default. For example, a record with
            // LunghezzaCampo null and IndiceSeparatore 3 gives LunghezzaCampo 0 and
            // IndiceSeparatore 3. String columns are copied as they are, nulls included.
            Cls_FE_Campi_Import tmpCls = new Cls_FE_Campi_Import();
            tmpCls.Descizione = objDb.Descizione;
            if (objDb.FE_Codice_Campo.HasValue)
            {
                tmpCls.FE_Codice_Campo = objDb.FE_Codice_Campo.Value;
            }
            tmpCls.XPathNavigator = objDb.XPathNavigator;
            if (objDb.LunghezzaCampo.HasValue)
            {
                tmpCls.LunghezzaCampo = objDb.LunghezzaCampo.Value;
            }
            tmpCls.Separatore = objDb.Separatore;
            if (objDb.IndiceSeparatore.HasValue)
            {
                tmpCls.IndiceSeparatore = objDb.IndiceSeparatore.Value;
            }
            tmpCls.TipoCampo = objDb.TipoCampo;
            return tmpCls;
        }
        #endregion Mapping DB

        #region  MetodiPubblici
        /// <summary>
        /// Effettua la insert sulla tabella FE_Campi_Import
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Insert(ref string strError)
        {
            string NomeFunzione = "Insert";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Only -1 counts as failure; any other return value, 0 included, counts as
                // success. The returned value is not stored back into the instance.
                if (ValorizzaRecord().Insert() != -1)
                {
                    return true;
                }
                else
                {
                    // The message is appended, not assigned, so text already in strError is kept
                    // and repeated calls pile up messages.
                    strError = strError + "Errore nel salvataggio dei dati . ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati . Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Aggiorna il record con la chiave primaria
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Update(ref string strError)
        {
            string NomeFunzione = "Update";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Success here means only that Update did not throw, because its result is not
                // inspected.
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }

        }
        /// <summary>
        /// Elimina il record con la chiave primaria
        /// </summary>
        /// <param name="bDeleteFile"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public bool Delete(bool bDeleteFile, out string err)
        {
            string NomeFunzione = "Delete";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // err is set before the call so the out parameter has a value on the success path;
                // the catch replaces it with the full exception text, stack included, rather than
                // just ex.Message as Insert and Update use.
                err = "";
                ValorizzaRecord().Delete();                
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Effettua la SELECT sulla tabella con la chiave 
        /// primaria 
        /// </summary>        
        /// <returns></returns>
        public static Cls_FE_Campi_Import GetByPk(int FE_Codice_Campo)
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetByPk";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // A missing record and a caught exception both end in null, so a caller cannot
                // tell them apart from the return value alone.
                DB.FE_Campi_Import objDB = DB.FE_Campi_Import.GetByPk(FE_Codice_Campo);

                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                // The sender object is null here because the method is static and has no
                // senderPerGestore; the GetChiamante string identifies the caller instead.
                ClsGestioneMessaggi.GeneraErrore(null, sender, ex.ToString(), ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                return null;
            }
        }
        public static Cls_FE_Campi_Import_Collection GetAllCollection()
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetAllCollection";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // The column name "Descizione" is passed as a string, so the result is ordered by
                // that field.
                DB.FE_Campi_Import_Collection tmpDBCollection = DB.FE_Campi_Import.GetAllCollection_Ord("Descizione");
                Cls_FE_Campi_Import_Collection tmpClsCollection = new Cls_FE_Campi_Import_Collection();
                // A null result from the lookup gives an empty collection, while an exception
                // gives null, so callers must handle both.
                if (tmpDBCollection != null)
                {
                    foreach (DB.FE_Campi_Import tmErrore in tmpDBCollection)
                    {
                        tmpClsCollection.Add(ValorizzaClasseByDB(tmErrore));
                    }
                }
                return tmpClsCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sender, ex.ToString(), ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                return null;
            }
        }
        public static Cls_FE_Campi_Import_Collection GetAllCollectionBySerie()
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetAllCollectionBySerie";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Same mapping as GetAllCollection, but no ordering column is passed, so the order
                // is whatever GetAllCollectionBySerie returns.
                DB.FE_Campi_Import_Collection tmpDBCollection = DB.FE_Campi_Import.GetAllCollectionBySerie();
                Cls_FE_Campi_Import_Collection tmpClsCollection = new Cls_FE_Campi_Import_Collection();
                if (tmpDBCollection != null)
                {
                    foreach (DB.FE_Campi_Import tmErrore in tmpDBCollection)
                    {
                        tmpClsCollection.Add(ValorizzaClasseByDB(tmErrore));
                    }
                }
                return tmpClsCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sender, ex.ToString(), ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                return null;
            }
        }
        #endregion MetodiPubblici

        #region MetodiPrivati

        #endregion MetodiPrivati

    }
    #region Classi Collection
    /// <summary>
    /// A plain List of the mapped instances. It adds only a row total for paging, which is kept
    /// apart from Count.
    /// </summary>
    [Serializable()]
    public class Cls_FE_Campi_Import_Collection : System.Collections.Generic.List<Cls_FE_Campi_Import>
    {
        // Defaut constructor (required for serialization)
        public Cls_FE_Campi_Import_Collection()
        {
        }

        #region  public Properties
        /// <summary>
        /// Questa proprietà mi serve x sapere il totale delle righe senza attivare la paginazione
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Holds whatever value the caller sets and defaults to 0; adding or removing items does
        /// not change it.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion public Properties

    }
    #endregion Classi Collection

}
