/*
 * Wraps DB.AS_Categorie rows as business objects that hold three codes and an IsNew flag. Insert,
 * Update and Delete each build a fresh AS_Categorie from the current properties through
 * ValorizzaRecordByDB, then hand it to the data layer. The static readers call an AS_Categorie
 * query and turn each returned record into a ClsCategorieAs through GetDB, which marks it as not
 * new. Instance methods report errors to ClsGestioneMessaggi with the inherited senderPerGestore,
 * and static methods use senderStatico. After an error, a method returns 0, null or false in place
 * of a result.
 */
using DB;
using GestoreMessaggi;
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsCategorieAs : Cls_Base
    {
        #region Dichiarazioni
        /// <summary>
        /// Passed with each method name to GetChiamante, so that reported errors carry a label
        /// pointing into this class.
        /// </summary>
        private const string NomeClasse = "ClsCategorieAs";

        /// <summary>
        /// The static methods have no instance sender, so they report errors with this shared
        /// value. Nothing in this class assigns it, so it stays null until a caller sets it, and
        /// one assignment affects every later static call in the process.
        /// </summary>
        public static object senderStatico;
        private Nullable<int> _CodCategoria;
        private Nullable<int> _CodTipoDocumento;
        private string _CodClasseRaggruppamento;
        /// <summary>
        /// GetDB sets this to false for every object built from a database row. Objects made
        /// through a constructor also start at false, because that is the bool default. No method
        /// here reads it.
        /// </summary>
        private bool _IsNew;

        #endregion

        public ClsCategorieAs()
        {
            
        }

        /// <summary>
        /// Hands sender to Cls_Base. The instance write methods pass the inherited senderPerGestore
        /// to the message manager, so the value given here decides where their errors are reported.
        /// </summary>
        public ClsCategorieAs(object sender) : base(sender)
        {
        }

        public Nullable<int> CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        public Nullable<int> CodTipoDocumento
        {
            get { return _CodTipoDocumento; }
            set { _CodTipoDocumento = value; }
        }
        public string CodClasseRaggruppamento
        {
            get { return _CodClasseRaggruppamento; }
            set { _CodClasseRaggruppamento = value; }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #region Parte generata

        #region Metodi WRITE su DB

        /// <summary>
        /// Copies the three codes into a new AS_Categorie and returns the result of that record's
        /// Insert. On any exception the error is reported and 0 comes back, so a 0 result has to be
        /// treated as a possible failure.
        /// </summary>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie cdb = ValorizzaRecordByDB();
                return cdb.Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Works like Insert but calls Update on the rebuilt record. The record carries only the
        /// three codes, so those are the values the data layer gets to work with.
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie cdb = ValorizzaRecordByDB();
                return cdb.Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Rebuilds the full record, not just CodCategoria, before calling Delete. After a reported
        /// exception the method returns 0.
        /// </summary>
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie cdb = ValorizzaRecordByDB();
                return cdb.Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        #endregion

        #region Recupero modello per DB

        /// <summary>
        /// Creates a new AS_Categorie on every call from the current property values. IsNew is not
        /// copied, so the data layer never sees whether the object is new or was loaded.
        /// </summary>
        private AS_Categorie ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie cdb = new AS_Categorie()
                {

                    CodCategoria = CodCategoria,
                    CodClasseRaggruppamento = CodClasseRaggruppamento,
                    CodTipoDocumento=CodTipoDocumento,
                };
                return cdb;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        #endregion

        #region Metodi Read da DB

        /// <summary>
        /// Reads every AS_Categorie row and wraps each one through GetDB. Any exception, including
        /// one from the data-layer call, is reported via senderStatico. The whole result then
        /// becomes null rather than a partial collection.
        /// </summary>
        public static ClsCategorieAs_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie_Collection cColl = AS_Categorie.GetAllCollection();
                ClsCategorieAs_Collection ccColl = new ClsCategorieAs_Collection();
                foreach (AS_Categorie cdb in cColl)
                {
                    ccColl.Add(GetDB(cdb));
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Wraps rows the same way as the parameterless overload. Here the rows come from
        /// GetByCodDocumentoCodiceCampo, filtered by both the document type and the field code.
        /// </summary>
        public static ClsCategorieAs_Collection GetAllCollection(int  CodTipoDocumento, int CodCampoTipoDocumento)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie_Collection cColl = AS_Categorie.GetByCodDocumentoCodiceCampo(CodTipoDocumento, CodCampoTipoDocumento);
                ClsCategorieAs_Collection ccColl = new ClsCategorieAs_Collection();
                foreach (AS_Categorie cdb in cColl)
                {
                    ccColl.Add(GetDB(cdb));
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Returns null both when no row matches and after a reported exception, so a null result
        /// alone does not show which of the two happened.
        /// </summary>
        public static ClsCategorieAs GetByCodCategoria(int codicecategoria)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.AS_Categorie cColl = AS_Categorie.GetByCodCategoria(codicecategoria);
                if(cColl!=null)
                    return GetDB(cColl);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Passes straight through to the data layer. False is also what comes back after an
        /// exception, so a failure reads the same as a code reported as not associated.
        /// </summary>
        public static bool ChekCodCategoriaAssociata(int codicecategoria)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return AS_Categorie.ChekCodCategoriaAssociata(codicecategoria);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }

        /// <summary>
        /// Returns the data layer's list of description strings unchanged, or null after an
        /// exception.
        /// </summary>
        public static List<string> GetCategorieByTipoDocumento(int CodTipoDocumento)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return AS_Categorie.GetDescrizioneCategorieByTipoDocumento(CodTipoDocumento);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Unlike the other collection readers, a null from the data layer yields an empty
        /// collection here. Null is therefore returned only after an exception.
        /// </summary>
        public static ClsCategorieAs_Collection GetByCodTipoDocumento(int CodTipoDocumento)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie_Collection cColl = AS_Categorie.GetByCodTipoDocumento(CodTipoDocumento);
                ClsCategorieAs_Collection ccColl = new ClsCategorieAs_Collection();
                if (cColl != null)
                {
                    foreach (AS_Categorie cdb in cColl)
                    {
                        ccColl.Add(GetDB(cdb));
                    }
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Wraps the rows that GetCollegateALottiApertiOChiusiByCodDocumento returns for the
        /// document type. The result is null after any exception.
        /// </summary>
        public static ClsCategorieAs_Collection GetAllCollectionCollegateALottiApertiOChiusi(int CodTipoDocumento)
        {
            string NomeMetodo = "GetAllCollection";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AS_Categorie_Collection cColl = AS_Categorie.GetCollegateALottiApertiOChiusiByCodDocumento(CodTipoDocumento);
                ClsCategorieAs_Collection ccColl = new ClsCategorieAs_Collection();
                foreach (AS_Categorie cdb in cColl)
                {
                    ccColl.Add(GetDB(cdb));
                }
                return ccColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Shared converter for all the static readers. It copies the three codes and marks the
        /// object as not new. It uses the parameterless constructor, so the result has no sender of
        /// its own.
        /// </summary>
        private static ClsCategorieAs GetDB(AS_Categorie cdb)
        {
            string NomeMetodo = "GetDB";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return new ClsCategorieAs()
                {
                    CodCategoria = cdb.CodCategoria,
                    CodClasseRaggruppamento = cdb.CodClasseRaggruppamento,
                    CodTipoDocumento=cdb.CodTipoDocumento,
                    IsNew = false
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        #endregion

        #endregion
    }

    #region Collection
    /// <summary>
    /// List of wrapped records plus a TotaleRighePerPaginazione count that is kept apart from
    /// Count. The readers above never set it, so it stays 0 for collections built here.
    /// </summary>
    [Serializable]
    public class ClsCategorieAs_Collection : List<ClsCategorieAs>
    {
        private int _totaleRighePerPaginazione;

        public ClsCategorieAs_Collection()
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
