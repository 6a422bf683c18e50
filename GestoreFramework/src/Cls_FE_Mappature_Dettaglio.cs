/*
 * Wraps the detail rows of an FE field mapping, each linking a mapping header, a category and a
 * category field number to an FE import field code. ValorizzaRecord and ValorizzaClasseByDB copy
 * instances to and from DB.FE_Mappature_Dettaglio, and also carry a field name and number held
 * outside the table columns. Salva is the main write path: it filters and type-checks a whole list
 * against the category structure, then hands the remaining records to the DB layer in one call
 * with a version string. Single-row Insert, Update and Delete report failures through their error
 * strings, while the queries report exceptions as fatal errors and return null.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using DB;
using AccessoDB;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// One mapping detail row; the four table values are non-nullable ints, so a missing value
    /// reads as 0.
    /// </summary>
    public class Cls_FE_Mappature_Dettaglio : Cls_Base
    {
        #region Enumeratori e variabili

        //chiave primaria
        private int _FE_Mappatura_Testata_ID;
        private int _CodiceCategoria;
        private int _FE_Codice_Campo;
        private int _NumCampoCategoria;

        private const string NomeClasse = "Cls_FE_Mappature_Dettaglio";

        #endregion
        #region Proprieta

        public int FE_Mappatura_Testata_ID
        {
            get { return _FE_Mappatura_Testata_ID; }
            set { _FE_Mappatura_Testata_ID = value; }
        }

        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }

        public int FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set { _FE_Codice_Campo = value; }
        }

        public int NumCampoCategoria
        {
            get { return _NumCampoCategoria; }
            set { _NumCampoCategoria = value; }
        }
        #endregion

        #region Proprita aggiuntive (non legate ad alcun campo della tabella)

        /// <summary>
        /// Not a table column, though ValorizzaRecord copies it to numCampoCategoriaTmp; Salva uses
        /// this number, not NumCampoCategoria, for the type check.
        /// </summary>
        public int numCampoCategoria {get; set;}
        /// <summary>
        /// Category field name, carried through the Tmp field of the DB record and used here in
        /// Salva's type mismatch message.
        /// </summary>
        public string nomeCampoCategoria{ get; set;}

        #endregion

        #region Costruttori e distruttori

        public Cls_FE_Mappature_Dettaglio()
        {
        }

        public Cls_FE_Mappature_Dettaglio(object senderPerGestore)
            : base(senderPerGestore)
        { }

        #endregion

        #region Procedure e Funzioni di utilità generale

        /// <summary>
        /// Copies the table values and both extra properties into a new DB record; Insert, Update,
        /// Delete and Salva all build their records here.
        /// </summary>
        private DB.FE_Mappature_Dettaglio ValorizzaRecord()
        {
            DB.FE_Mappature_Dettaglio objDb = new FE_Mappature_Dettaglio();
            objDb.CodiceCategoria = CodiceCategoria;
            objDb.FE_Mappatura_Testata_ID = _FE_Mappatura_Testata_ID;
            objDb.FE_Codice_Campo = FE_Codice_Campo;
            objDb.NumCampoCategoria = NumCampoCategoria;
            objDb.nomeCampoCategoriaTmp = nomeCampoCategoria;
            objDb.numCampoCategoriaTmp = numCampoCategoria;
            return objDb;
        }

        private static Cls_FE_Mappature_Dettaglio ValorizzaClasseByDB(FE_Mappature_Dettaglio objDb)
        {
            Cls_FE_Mappature_Dettaglio objClasse = new Cls_FE_Mappature_Dettaglio();
            
            // Nullable DB values are copied only when present, so a null column leaves the
            // property at 0.
            if (objDb.CodiceCategoria.HasValue)
            {
                objClasse.CodiceCategoria = objDb.CodiceCategoria.Value;
            }
            if (objDb.FE_Mappatura_Testata_ID.HasValue)
            {
                objClasse.FE_Mappatura_Testata_ID = objDb.FE_Mappatura_Testata_ID.Value;
            }
            if (objDb.FE_Codice_Campo.HasValue)
            {
                objClasse.FE_Codice_Campo = objDb.FE_Codice_Campo.Value;
            }
            if (objDb.NumCampoCategoria.HasValue)
            {
                objClasse.NumCampoCategoria = objDb.NumCampoCategoria.Value;
            }
            
            objClasse.nomeCampoCategoria = objDb.nomeCampoCategoriaTmp;
            objClasse.numCampoCategoria = objDb.numCampoCategoriaTmp;
            return objClasse;
        }

        #endregion

        #region Metodi Generali Struttura

        /// <summary>
        /// No value is generated here: the header id, category and field number set by the caller
        /// are written as they are, and a -1 result from the DB layer counts as failure.
        /// </summary>
        public bool Insert(ref string strError)
        {

            string enum_chiamata_classe = "Insert";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
				DB.FE_Mappature_Dettaglio objDB = this.ValorizzaRecord();
                if (objDB.Insert() != -1)
                {
                    return true;
                }
                strError += "Errore nel salvataggio dei dati . ";
                return false;
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati . Err: " + ex.Message;
                return false;
            }
 
        }

        /// <summary>
        /// Returns true whenever the DB Update does not throw; failures append text to strError.
        /// </summary>
        public bool Update(ref string strError)
        {
            string enum_chiamata_classe = "Update";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Mappature_Dettaglio objDB = this.ValorizzaRecord();
                objDB.Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// err is assigned on every path: empty on success, and the full exception text in quotes
        /// on failure.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            string enum_chiamata_classe = "Delete";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                err = "";
                DB.FE_Mappature_Dettaglio objDB = this.ValorizzaRecord();
                objDB.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }

        }

        /// <summary>
        /// Looks up a row by header id, category and field number; it returns null both when no row
        /// exists and after an exception, which is reported as a fatal error.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio GetByPk(int idTestata, int codiceCategoria, int NumCampoCategoria)
        {
            string enum_chiamata_classe = "GetByPk";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
				DB.FE_Mappature_Dettaglio objDB=DB.FE_Mappature_Dettaglio.GetByPk(idTestata,codiceCategoria,NumCampoCategoria);
                if (objDB != null)
                {
				    return ValorizzaClasseByDB(objDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the DB layer returns null, and null only after an
        /// exception.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio_Collection GetAllCollection()
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Mappature_Dettaglio_Collection objDB = DB.FE_Mappature_Dettaglio.GetAllCollection();
                Cls_FE_Mappature_Dettaglio_Collection objClasse = new Cls_FE_Mappature_Dettaglio_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Mappature_Dettaglio objDB2 in objDB)
                    {
                        objClasse.Add(ValorizzaClasseByDB(objDB2));
                    }
                }
                return objClasse;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;
            }
        }

        /// <summary>
        /// Loads the detail rows for one category code, with the same empty-versus-null behaviour
        /// as GetAllCollection.
        /// </summary>
        public static Cls_FE_Mappature_Dettaglio_Collection GetCampiCategoriaFEDettagli(int par_Codicecategoria)
        {
            string enum_chiamata_classe = "GetAllCollection";
            string s_chiamante = GetChiamante(NomeClasse, enum_chiamata_classe);

            try
            {
                DB.FE_Mappature_Dettaglio_Collection  objDB=DB.FE_Mappature_Dettaglio.GetCampiCategoriaFEDettagli(par_Codicecategoria);
                Cls_FE_Mappature_Dettaglio_Collection objClasse = new Cls_FE_Mappature_Dettaglio_Collection();
                if (objDB != null)
                {
                    foreach (DB.FE_Mappature_Dettaglio objDB2 in objDB)
                    {
                        objClasse.Add(ValorizzaClasseByDB(objDB2));
                    }
                }
                return objClasse;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, s_chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreFatale);
                return null;
            }
        }

        /// <summary>
        /// Validates and saves a category's whole mapping in one call; errore is empty on success
        /// and, on failure, holds either a type mismatch message or the exception text.
        /// </summary>
        public static bool Salva(Cls_FE_Mappature_Dettaglio_Collection listaDettaglio, int codiceCategoria, string Versione, out string errore)
        {
            try
            {
                errore = "";
                DB.FE_Mappature_Dettaglio_Collection db = new DB.FE_Mappature_Dettaglio_Collection();
                if (listaDettaglio != null)
                {
                    foreach (Cls_FE_Mappature_Dettaglio objMappa in listaDettaglio)
                    {
                        // Entries with an FE field code of 0 or less count as unmapped and are
                        // left out of the saved list.
                        if (objMappa.FE_Codice_Campo > 0)
                        {
                            //controllo tipo prima di salvare
                            ClsStrutturaProspettive objStruttura = ClsStrutturaProspettive.GetByCodiceNumCampo(codiceCategoria, objMappa.numCampoCategoria);
                            // Both lookups must succeed for the type check to run; if either
                            // returns null, the entry is saved without it.
                            Cls_FE_Campi_Import objCampo = Cls_FE_Campi_Import.GetByPk(objMappa.FE_Codice_Campo);

                            if(objStruttura!=null && objCampo!=null)
                            {
                                // Types match when they are equal after trimming and lower-casing,
                                // so "Data " and "data" pass; the first mismatch returns false
                                // before the DB layer is called, so nothing is saved.
                                if(objStruttura.Tipo.ToLower().Trim()!=objCampo.TipoCampo.ToLower().Trim())
                                {
                                    errore="Tipo dato categoria: '"+objMappa.nomeCampoCategoria+"' non conforme al campo '"+objCampo.Descizione+"'";
                                    return false;
                                }
                            }
                            // The category passed in replaces each entry's own CodiceCategoria,
                            // and this changes the caller's objects as well.
                            objMappa.CodiceCategoria = codiceCategoria;
                            db.Add(objMappa.ValorizzaRecord());
                        }
                    }
                }
                // Called even when listaDettaglio is null or has no mapped entries; in that case
                // an empty collection is passed along with the category and version.
                DB.FE_Mappature_Dettaglio.Salva(db, codiceCategoria, Versione);
                return true;
            }
            catch (Exception ex)
            {
                errore=ex.ToString();
                return false;
            }
        }
        #endregion
    }

    #region Classe strongly type relativa alla collection

    /// <summary>
    /// Typed list of detail rows; TotaleRighePerPaginazione holds a total row count for paging,
    /// which the queries here leave at 0.
    /// </summary>
    [Serializable]
    public class Cls_FE_Mappature_Dettaglio_Collection : System.Collections.Generic.List<Cls_FE_Mappature_Dettaglio>
    {
        private int _totaleRighePerPaginazione;

        public Cls_FE_Mappature_Dettaglio_Collection () : base() 
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

       
    }

    #endregion

}
