/*
 * Holds per-category GDPR log settings: for a category within a group, which of six events
 * (insert, view, modify, delete, export, print) the log watches. It maps these to and from
 * DB.GDPR_ParametriCategorie, storing each flag as "S" or "N". Insert computes no key, so
 * CodiceCategoria and CodiceGruppo must be set by the caller beforehand. IsNew and
 * DescrizioneCategoria travel with the record in both directions. GetAllCollection reads through
 * GetAllCollectionDecodifica. GetAllByCodiceGruppo fills in the requested group on rows that come
 * back without one.
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using Utility;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsGDPR_ParametriCategorie : Cls_Base
    {

        #region Variabili Locali

        /// <summary>
        /// Passed with each method name to GetChiamante.
        /// </summary>
        private const string NomeClasse = "ClsGDPR_ParametriCategorie";

        /// <summary>
        /// Left at 0 when the record read has no category value.
        /// </summary>
        private int _CodiceCategoria;
        /// <summary>
        /// Has no initial value, so it is null until set by the caller or copied from a record.
        /// </summary>
        private string _CodiceGruppo;
        private bool _EventoInserimento;
        private bool _EventoVisualizzazione;
        private bool _EventoModifica;
        private bool _EventoCancellazione;
        private bool _EventoExport;
        private bool _EventoStampa;
        private string _DescrizioneCategoria = "";
        /// <summary>
        /// Copied unchanged to and from the record; no method in this class sets or tests it.
        /// </summary>
        private bool _IsNew;


        #endregion




        #region Costruttori


        public ClsGDPR_ParametriCategorie()
            : base() { }

        public ClsGDPR_ParametriCategorie(Object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region Proprietà Pubbliche

        public int CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }

        public string CodiceGruppo { get { return _CodiceGruppo; } set { _CodiceGruppo = value; } }

        /// <summary>
        /// Evento inserimento della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoInserimento { get { return _EventoInserimento; } set { _EventoInserimento = value; } }

        /// <summary>
        /// Evento Visualizzazione della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoVisualizzazione { get { return _EventoVisualizzazione; } set { _EventoVisualizzazione = value; } }

        /// <summary>
        /// Evento Modifica della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoModifica { get { return _EventoModifica; } set { _EventoModifica = value; } }

        /// <summary>
        /// Evento Cancellazione della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoCancellazione { get { return _EventoCancellazione; } set { _EventoCancellazione = value; } }

        /// <summary>
        /// Evento Export della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoExport { get { return _EventoExport; } set { _EventoExport = value; } }

        /// <summary>
        /// Evento Stampa della categoria sotto osservazione del Log GDPR
        /// </summary>
        public bool EventoStampa { get { return _EventoStampa; } set { _EventoStampa = value; } }


        public string DescrizioneCategoria { get { return _DescrizioneCategoria; } set { _DescrizioneCategoria = value; } }
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
        #endregion



        #region Metodi Privati

        /// <summary>
        /// Restituisce un Record sul quale invocare le azioni
        /// </summary>
        /// <returns></returns>
        private DB.GDPR_ParametriCategorie ValorizzaRecord()
        {
            // Each flag becomes "S" for true and "N" for false. Unlike ClsGDPR_Log,
            // DescrizioneCategoria is copied into the record as well.
            return new DB.GDPR_ParametriCategorie
            {
                CodiceCategoria = this.CodiceCategoria,
                CodiceGruppo = this.CodiceGruppo,
                EventoInserimento = EventoInserimento ? "S" : "N",
                EventoVisualizzazione = EventoVisualizzazione ? "S" : "N",
                EventoModifica = EventoModifica ? "S" : "N",
                EventoCancellazione = EventoCancellazione ? "S" : "N",
                EventoExport = EventoExport ? "S" : "N",
                EventoStampa = EventoStampa ? "S" : "N",
                DescrizioneCategoria = this.DescrizioneCategoria,
                IsNew = this.IsNew
            };
        }

        /// <summary>
        /// Only an exact "S" reads as true, so a null or any other text gives false for that event.
        /// CodiceGruppo and DescrizioneCategoria are copied as-is, nulls included.
        /// </summary>
        private static ClsGDPR_ParametriCategorie ValorizzaClasseByDB(DB.GDPR_ParametriCategorie objDb)
        {
            ClsGDPR_ParametriCategorie objADM = new ClsGDPR_ParametriCategorie();

            if (objDb.CodiceCategoria.HasValue) objADM.CodiceCategoria = objDb.CodiceCategoria.Value;
            objADM.CodiceGruppo = objDb.CodiceGruppo;
            objADM.EventoInserimento = objDb.EventoInserimento == "S" ? true : false;
            objADM.EventoVisualizzazione = objDb.EventoVisualizzazione == "S" ? true : false;
            objADM.EventoModifica = objDb.EventoModifica == "S" ? true : false;
            objADM.EventoCancellazione = objDb.EventoCancellazione == "S" ? true : false;
            objADM.EventoExport = objDb.EventoExport == "S" ? true : false;
            objADM.EventoStampa = objDb.EventoStampa == "S" ? true : false;
            objADM.DescrizioneCategoria = objDb.DescrizioneCategoria;
            objADM.IsNew = objDb.IsNew;

            return objADM;
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Inserisce un nuovo Record
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Insert(ref string erroreRet)
        {

            string methodName = "Insert";
            GetChiamante(NomeClasse, methodName);
            try
            {
                // No key is assigned here, unlike the other GDPR classes, so the record goes out
                // with whatever CodiceCategoria and CodiceGruppo the caller set.
                ValorizzaRecord().Insert();
                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }




        /// <summary>
        /// Aggiorna un record
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Update(ref string erroreRet)
        {
            string methodName = "Update";
            GetChiamante(NomeClasse, methodName);
            try
            {
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                // The raw exception text is returned, without the prefix used by Insert and
                // Delete.
                erroreRet = ex.ToString();
                return false;
            }
        }




        /// <summary>
        /// Cancella il record sul quale è stato invocato il metodo
        /// </summary>
        /// <param name="erroreRet"></param>
        /// <returns></returns>
        public bool Delete(ref string erroreRet)
        {
            string methodName = "Delete";
            GetChiamante(NomeClasse, methodName);
            try
            {
                // The record is rebuilt from the current properties, so the key values must still
                // identify the row to remove.
                ValorizzaRecord().Delete();


                return true;
            }
            catch (Exception ex)
            {
                erroreRet = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }


        public static ClsGDPR_ParametriCategorie_Collection GetAllCollection()
        {
            string methodName = "GetAllCollection";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                // Reads through GetAllCollectionDecodifica rather than a plain GetAllCollection;
                // each record is mapped as-is, DescrizioneCategoria included.
                DB.GDPR_ParametriCategorie_Collection objDbCollection = DB.GDPR_ParametriCategorie.GetAllCollectionDecodifica();

                ClsGDPR_ParametriCategorie_Collection objBLLCollection = new ClsGDPR_ParametriCategorie_Collection();
                if (objDbCollection != null)
                {
                    foreach (DB.GDPR_ParametriCategorie objDB in objDbCollection)
                    {
                        objBLLCollection.Add(ValorizzaClasseByDB(objDB));
                    }
                }
                return objBLLCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, nomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the DB call yields null, and null only after an
        /// exception reported through GeneraErrore.
        /// </summary>
        public static ClsGDPR_ParametriCategorie_Collection GetAllByCodiceGruppo(string _CodiceGruppo)
        {
            string methodName = "GetAllByCodiceGruppo";
            string nomeFunzione = GetChiamante(NomeClasse, methodName);

            try
            {
                DB.GDPR_ParametriCategorie_Collection objDbCollection = DB.GDPR_ParametriCategorie.GetAllByCodiceGruppo(_CodiceGruppo);

                ClsGDPR_ParametriCategorie_Collection objBLLCollection = new ClsGDPR_ParametriCategorie_Collection();
                if (objDbCollection != null)
                {
                    foreach (DB.GDPR_ParametriCategorie objDB in objDbCollection)
                    {
                        // Rows with a null or empty group take the requested one before mapping.
                        // For example, a request for "G1" turns a row with no group into an item
                        // with CodiceGruppo "G1", so a later Insert or Update from it carries
                        // "G1". Rows that already have a group keep it.
                        if (String.IsNullOrEmpty(objDB.CodiceGruppo))
                            objDB.CodiceGruppo = _CodiceGruppo;
                        objBLLCollection.Add(ValorizzaClasseByDB(objDB));
                    }
                }
                return objBLLCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, nomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        #endregion



    }



    #region Collezione
    /// <summary>
    /// TotaleRighePerPaginazione is not set by either reader here, so it stays 0 unless the caller
    /// sets it.
    /// </summary>
    [Serializable]
    public class ClsGDPR_ParametriCategorie_Collection : List<ClsGDPR_ParametriCategorie>
    {
        public ClsGDPR_ParametriCategorie_Collection()
            : base()
        {
        }

        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
    #endregion
}
