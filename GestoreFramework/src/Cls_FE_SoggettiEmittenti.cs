/*
 * Holds one issuing-subject row (id, subject text, PartitaIva, field code) plus an IsNew flag,
 * copies it to and from DB.FE_SoggettiEmittenti records, and checks its fields before saving.
 * Insert stores the value returned by the record's Insert as the new idSoggettoEmittente. Update
 * and Delete send a fresh record built from the current properties. Valida enforces the PartitaIva
 * rules according to the SoggettoEmittente text. Static lookups by code, by subject and
 * PartitaIva, and a full ordered listing map records back through ValorizzaClasseByDB, which also
 * marks loaded instances as not new.
 */
using GestoreMessaggi;
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class Cls_FE_SoggettiEmittenti : Cls_Base
    {
        /// <summary>
        /// Set by Insert from the value returned by the record's insert, and by ValorizzaClasseByDB
        /// from the record's NN_idSoggettoEmittente.
        /// </summary>
        private int _idSoggettoEmittente;
        private string _SoggettoEmittente;
        /// <summary>
        /// Valida requires this to be empty for one subject type and filled for another. A loaded
        /// empty value is never copied, so it reads back as null.
        /// </summary>
        private string _PartitaIva;
        private int _FE_Codice_Campo;



        private const string NomeClasse = "Cls_FE_SoggettiEmittenti"; //DA SCRIVERE SU OGNI CLASSE
        #region  public Properties

        public int idSoggettoEmittente
        {
            get { return _idSoggettoEmittente; }
            set { _idSoggettoEmittente = value; }
        }
        public string SoggettoEmittente
        {
            get { return _SoggettoEmittente; }
            set { _SoggettoEmittente = value; }
        }
        public string PartitaIva
        {
            get { return _PartitaIva; }
            set { _PartitaIva = value; }
        }
        public int FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set { _FE_Codice_Campo = value; }
        }
        /// <summary>
        /// Starts true for any instance built with new. In this class only ValorizzaClasseByDB sets
        /// it to false, so instances coming from a lookup report false. Insert leaves it unchanged.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion public Properties


        #region Constructors & Disposers

        // Defaut constructor (required for serialization)
        public Cls_FE_SoggettiEmittenti()
        {

        }


        // Constructor that takes a senderPerGestore objects
        public Cls_FE_SoggettiEmittenti(object senderPerGestore)
                : base(senderPerGestore)
        {
        }
        #endregion Constructors & Disposers

        #region Mapping DB
        /// <summary>
        /// Valorizzo i campi dell'entity 
        /// </summary>
        /// <returns></returns>
        private DB.FE_SoggettiEmittenti ValorizzaRecord()
        {
            // Built fresh on each call from the four data properties; IsNew is not part of the
            // record.
            return new DB.FE_SoggettiEmittenti
            {
                idSoggettoEmittente = idSoggettoEmittente,
                SoggettoEmittente = SoggettoEmittente,
                PartitaIva = PartitaIva,
                FE_Codice_Campo = FE_Codice_Campo
            };
        }
        /// <summary>
        /// Valorizzo i campi della classe direttamente dall' entity
        /// </summary>
        /// <param name="objDb"></param>
        /// <returns></returns>
        private static Cls_FE_SoggettiEmittenti ValorizzaClasseByDB(DB.FE_SoggettiEmittenti objDb)
        {
            Cls_FE_SoggettiEmittenti tmpCls = new Cls_FE_SoggettiEmittenti();
            // The id and field code come from the record's NN_-prefixed properties rather than the
            // plain ones used in ValorizzaRecord.
            tmpCls.idSoggettoEmittente = objDb.NN_idSoggettoEmittente;
            tmpCls.SoggettoEmittente = objDb.SoggettoEmittente;
            // A null or empty PartitaIva is skipped, so the instance keeps null. An empty string
            // in the record therefore becomes null here.
            if (!String.IsNullOrEmpty(objDb.PartitaIva))
            {
                tmpCls.PartitaIva = objDb.PartitaIva;
            }
            tmpCls.FE_Codice_Campo =objDb.NN_FE_Codice_Campo;
            // Marks the instance as loaded, which lets callers tell it apart from one created with
            // new.
            tmpCls.IsNew = false;
            return tmpCls;
        }
        #endregion Mapping DB

        #region  MetodiPubblici
        /// <summary>
        /// Effettua la insert sulla tabella FE_SoggettiEmittenti
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Insert(ref string strError)
        {
            string NomeFunzione = "Insert";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // The return value doubles as the new key: if Insert returns 17,
                // idSoggettoEmittente becomes 17 and the method returns true. A return of -1 means
                // failure and leaves the id untouched.
                int id = ValorizzaRecord().Insert();
                if (id != -1)
                {
                    idSoggettoEmittente = id;
                    return true;
                }
                else
                {
                    // The message is appended, so earlier text in strError is kept.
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
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Delete(ref string strError)
        {
            string NomeFunzione = "Delete";
            GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Unlike Insert and Update, which append, this clears strError first, so any
                // earlier message the caller kept there is lost. On failure it is replaced by the
                // full exception text.
                strError = "";
                ValorizzaRecord().Delete();
                return true;
            }
            catch (Exception ex)
            {
                strError = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Valida i campi dell'entity
        /// </summary>
        /// <param name="bVisualizzaMsg"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public bool Valida(bool bVisualizzaMsg, out string error)
        {
            // Nome della funzione in corso
            string NomeFunzione = "Valida";
            // The rules are checked in order, and the first one that fails returns false with its
            // message in error. When bVisualizzaMsg is true, the same message is also sent to
            // GeneraErrore with senderPerGestore.
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            error = "";
            try
            {
                #region Soggetto Emittente
                // An empty or null subject fails before any PartitaIva rule runs, so a blank
                // subject with a PartitaIva still fails with "Soggetto obbligatorio".
                if (String.IsNullOrEmpty(SoggettoEmittente))
                {
                    if (bVisualizzaMsg)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sender, "Soggetto obbligatorio", ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                    }
                    error = "Soggetto obbligatorio";
                    return false;
                }

                #endregion Soggetto Emittente
                #region PartitaIva
                // The comparison is an exact, case-sensitive match against the enum member's name.
                // When SoggettoEmittente equals the CP text, any non-empty PartitaIva fails.
                if (SoggettoEmittente == TipoSoggettoEmittente.CP.ToString())
                {
                    
                    if (!String.IsNullOrEmpty(PartitaIva))
                    {
                        if (bVisualizzaMsg)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sender, "La Partita iva non deve essere valorizzata", ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                        }
                        error = "La Partita iva non deve essere valorizzata";
                        return false;
                    }
                }
                
                // When SoggettoEmittente equals the TS text, PartitaIva is required. For example,
                // subject "TS" with PartitaIva "" fails with "Partita iva obbligatoria". Any other
                // non-empty subject passes whatever PartitaIva holds.
                if (SoggettoEmittente == TipoSoggettoEmittente.TS.ToString())
                {
                    
                    if (String.IsNullOrEmpty(PartitaIva))
                    {
                        if (bVisualizzaMsg)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sender, "Partita iva obbligatoria", ((Utility.ClsStrutture.enumTipoErrore)enTipoErrore.INTERNO));
                        }
                        error = "Partita iva obbligatoria";
                        return false;
                    }

                }
                #endregion PartitaIva

              
                return true;
            }
            catch (Exception ex)
            {
                // An exception is always reported, even when bVisualizzaMsg is false, and error
                // stays "" even though false is returned.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sender, ex.ToString(), ((Utility.ClsStrutture.enumTipoErrore)(enTipoErrore.INTERNO)));
                return false;
            }

        }
        /// <summary>
        /// Effettua la SELECT sulla tabella con la chiave 
        /// primaria 
        /// </summary>        
        /// <returns></returns>
        public static Cls_FE_SoggettiEmittenti GetByPk(int FE_Codice_Campo)
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetByPk";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // The argument is passed straight to the record's GetByPk; a missing record and a
                // caught exception both return null.
                DB.FE_SoggettiEmittenti objDB = DB.FE_SoggettiEmittenti.GetByPk(FE_Codice_Campo);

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
        public static Cls_FE_SoggettiEmittenti_Collection GetAllCollection()
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetAllCollection";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Ordered by the "SoggettoEmittente" column. A null lookup result gives an empty
                // collection, while an exception gives null.
                DB.FE_SoggettiEmittenti_Collection tmpDBCollection = DB.FE_SoggettiEmittenti.GetAllCollection_Ord("SoggettoEmittente");
                Cls_FE_SoggettiEmittenti_Collection tmpClsCollection = new Cls_FE_SoggettiEmittenti_Collection();
                if (tmpDBCollection != null)
                {
                    foreach (DB.FE_SoggettiEmittenti tmErrore in tmpDBCollection)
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
        /// <summary>
        /// Returns one instance or null rather than a collection: it looks up by the enum member's
        /// name and the given partitaIva.
        /// </summary>
        public static Cls_FE_SoggettiEmittenti GetAllCollectionBySoggetto(TipoSoggettoEmittente soggetto,string partitaIva)
        {
            //Nome della funzione in corso
            string NomeFunzione = "GetAllCollectionBySoggetto";
            string sender = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // The enum is passed as its ToString text, the same text Valida compares
                // SoggettoEmittente against.
                DB.FE_SoggettiEmittenti tmpDBCollection = DB.FE_SoggettiEmittenti.GetBySoggettoPartitaIva(soggetto.ToString(), partitaIva);
                if (tmpDBCollection != null)
                {
                    
                        return ValorizzaClasseByDB(tmpDBCollection);
                    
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
    /// A List of mapped subjects; the paging total is separate from Count.
    /// </summary>
    [Serializable()]
    public class Cls_FE_SoggettiEmittenti_Collection : System.Collections.Generic.List<Cls_FE_SoggettiEmittenti>
    {
        // Defaut constructor (required for serialization)
        public Cls_FE_SoggettiEmittenti_Collection()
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
