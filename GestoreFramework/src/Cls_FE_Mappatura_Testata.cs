/*
 * Holds one mapping-header row (id, category code and an XML version string) and copies it to and
 * from DB.FE_Mappatura_Testata records. Insert sets the key itself: it reads the current maximum
 * through GetMaxCodice, adds one, inserts, and on success copies the new id back into the
 * instance. Update and Delete send a fresh record built from the current properties. Static
 * lookups by id and category, by category and version, and a full listing turn records back into
 * instances through ValorizzaClasseByDB. Errors in those lookups go to
 * ClsGestioneMessaggi.GeneraErrore and give null.
 */
using GestoreMessaggi;
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class Cls_FE_Mappatura_Testata : Cls_Base
    {
        /// <summary>
        /// The value set by the caller is replaced by Insert; before an insert, or after a failed
        /// one, it keeps its previous value.
        /// </summary>
        private int _FE_Mappatura_Testata_Id;
        private int _CodiceCategoria;
        private string _versioneXML;



        /// <summary>
        /// Passed together with each method's name to GetChiamante, whose result the static methods
        /// use as the sender of their error reports.
        /// </summary>
        private const string NomeClasse = "Cls_FE_Mappatura_Testata"; //DA SCRIVERE SU OGNI CLASSE
        #region  public Properties

        public int FE_Mappatura_Testata_Id
        {
            get { return _FE_Mappatura_Testata_Id; }
            set { _FE_Mappatura_Testata_Id = value; }
        }
        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        public string versioneXML
        {
            get { return _versioneXML; }
            set { _versioneXML = value; }
        }
        #endregion public Properties


        #region Constructors & Disposers

        // Defaut constructor (required for serialization)
        public Cls_FE_Mappatura_Testata()
        {

        }


        // Constructor that takes a senderPerGestore objects
        public Cls_FE_Mappatura_Testata(object senderPerGestore)
                : base(senderPerGestore)
        {
        }
        #endregion Constructors & Disposers

        #region Mapping DB
        /// <summary>
        /// Valorizzo i campi dell'entity 
        /// </summary>
        /// <returns></returns>
        private DB.FE_Mappatura_Testata ValorizzaRecord()
        {
            // All three properties are copied on every call, so Update and Delete use the id and
            // category currently held by the instance.
            return new DB.FE_Mappatura_Testata
            {
                CodiceCategoria = CodiceCategoria,
                FE_Mappatura_Testata_Id = FE_Mappatura_Testata_Id,
                versioneXML = versioneXML
            };
        }
        /// <summary>
        /// Valorizzo i campi della classe direttamente dall' entity
        /// </summary>
        /// <param name="objDb"></param>
        /// <returns></returns>
        private static Cls_FE_Mappatura_Testata ValorizzaClasseByDB(DB.FE_Mappatura_Testata objDb)
        {
            // Reads .Value on both nullable ints, so a record with no CodiceCategoria or no id
            // throws InvalidOperationException. In GetAllCollection that exception is caught, so a
            // single such row makes the whole call return null instead of a partial list.
            return new Cls_FE_Mappatura_Testata
            {
                CodiceCategoria = objDb.CodiceCategoria.Value,
                FE_Mappatura_Testata_Id = objDb.FE_Mappatura_Testata_Id.Value,
                versioneXML = objDb.versioneXML
            };
        }
        #endregion Mapping DB

        #region  MetodiPubblici
        /// <summary>
        /// Effettua la insert sulla tabella FE_Mappatura_Testata
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Insert(ref string strError)
        {
            string NomeFunzione = "Insert";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.FE_Mappatura_Testata smt = this.ValorizzaRecord();
                // The key is the current maximum plus one: if GetMaxCodice returns 41, the row is
                // inserted with id 42. Any id the caller set is overwritten.
                smt.FE_Mappatura_Testata_Id = DB.FE_Mappatura_Testata.GetMaxCodice() + 1;
                if (smt.Insert() != -1)
                {
                    // The id is copied back only after Insert reports success, so a failed insert
                    // leaves the instance's previous id in place.
                    FE_Mappatura_Testata_Id = smt.FE_Mappatura_Testata_Id.Value;
                    return true;
                }
                
                // Reached only when Insert returns -1; the message is appended to any text already
                // in strError.
                strError = strError + "Errore nel salvataggio dei dati . ";
                return false;
               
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
                // Success means only that Update did not throw, because its result is not read.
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
                // err is cleared first so the out parameter is set on both paths; on failure it
                // holds the full exception text.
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
        public static Cls_FE_Mappatura_Testata GetByPk(int idTestata, int codiceCategoria)
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetByPk";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Both id and category are passed, so the same id with a different category gives
                // a different record or null.
                DB.FE_Mappatura_Testata objDB = DB.FE_Mappatura_Testata.GetByPk(idTestata,  codiceCategoria);

                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                // The sender object is null because the method is static; the GetChiamante string
                // identifies where the error came from.
                ClsGestioneMessaggi.GeneraErrore(null, sender, ex.ToString(), ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                return null;
            }
        }
        public static Cls_FE_Mappatura_Testata_Collection GetAllCollection()
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetAllCollection";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // A null lookup result gives an empty collection, while an exception (including a
                // row with missing id or category) gives null.
                DB.FE_Mappatura_Testata_Collection tmpDBCollection = DB.FE_Mappatura_Testata.GetAllCollection();
                Cls_FE_Mappatura_Testata_Collection tmpClsCollection = new Cls_FE_Mappatura_Testata_Collection();
                if (tmpDBCollection != null)
                {
                    foreach (DB.FE_Mappatura_Testata tmErrore in tmpDBCollection)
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
        public static Cls_FE_Mappatura_Testata GetByCategoriaVersione(int codiceCategoria, string versione)
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetByPk";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Gives the single matching record for this category and version string, or null
                // when there is none or the lookup throws.
                DB.FE_Mappatura_Testata objDB = DB.FE_Mappatura_Testata.GetByCategoriaVersione(codiceCategoria,  versione);
                                 

                if (objDB != null)
                {
                    return ValorizzaClasseByDB(objDB);
                }
                return null;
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
    /// A List of mapped headers; the paging total is separate from Count.
    /// </summary>
    [Serializable()]
    public class Cls_FE_Mappatura_Testata_Collection : System.Collections.Generic.List<Cls_FE_Mappatura_Testata>
    {
        // Defaut constructor (required for serialization)
        public Cls_FE_Mappatura_Testata_Collection()
        {
        }

        #region  public Properties
        /// <summary>
        /// Questa proprietà mi serve x sapere il totale delle righe senza attivare la paginazione
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Defaults to 0 and changes only when set directly, whatever the list holds.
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
