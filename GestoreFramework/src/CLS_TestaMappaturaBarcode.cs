/*
 * Reads barcode mapping headers, each made of a code, a category and a description, from the DB
 * layer and turns them into business objects. GetByCategoria fetches all headers for a category
 * and GetByPk fetches one by key. Both hand the stored records to one of two GetTestataMappaturaBF
 * overloads, chosen by argument type, and the collection overload calls the single-record overload
 * for each item. A record that is not found gives null, and any exception is reported against the
 * shared senderStatico and also gives null.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;
using DB;
using GestoreMessaggi;
namespace GestoreFramework
{
    /// <summary>
    /// TestaMappaturaBarcode
    /// </summary>
    public class TestaMappaturaBarcode : Cls_Base
    {
        /// <summary>
        /// Class name that GetChiamante combines with each method name to label where a reported
        /// error comes from.
        /// </summary>
        const string NomeClasse = "TestaMappaturaBarcode";
        #region Membri di classe

        /// <summary>
        /// Shared by all instances. The static methods report errors against it and give it as
        /// sender to each header they build, so its value when they run decides where their errors
        /// go.
        /// </summary>
        public static object senderStatico;

        private int? _Codice;
        private int? _CodCategoria;
        private string _Descrizione;

        #endregion
        #region Costruttori

        /// <summary>
        /// Costruttore di base
        /// </summary>
        /// <param name="sender"></param>
        public TestaMappaturaBarcode(object sender)
            : base(sender)
        {
            // The sender is stored for this instance as well as passed to the base.
            senderPerGestore = sender;
        }

        #endregion

        #region Proprieta'

        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public int? CodCategoria
        {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }  

        #endregion

        #region Metodi


        /// <summary>
        /// Recupera l'elenco delle testate di mappatura per la categoria indicata
        /// </summary>
        /// <param name="iCodiceCategoria">FK per cat_trasp_testa</param>
        /// <returns>null in caso di errore</returns>
        public static TestaMappaturaBarcode_Collection GetByCategoria(int iCodiceCategoria)
        {
            string lsNomeMetodo = "GetByCategoria";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            try
            {
                Barcode_MappaturaTesta_Collection collTestateMapp = Barcode_MappaturaTesta.GetByCategoria(iCodiceCategoria);
                // A null from the DB layer returns null without reporting an error; an empty
                // collection continues and becomes an empty business collection.
                if (collTestateMapp == null)
                {
                    return null;
                }

                return GetTestataMappaturaBF(collTestateMapp);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// Converte l'elenco di oggetti Mapping Barcode Testata in un elenco di oggetti TestaMappaturaBarcode
        /// </summary>
        /// <param name="collTestaDB">Oggetti da trasformare</param>
        /// <returns>null in caso di errore</returns>
        private static TestaMappaturaBarcode_Collection GetTestataMappaturaBF(Barcode_MappaturaTesta_Collection collTestaDB)
        {
            string lsNomeMetodo = "GetTestataMappaturaBF";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            try
            {
                TestaMappaturaBarcode_Collection collTestaMappa = new TestaMappaturaBarcode_Collection();
                // This overload also guards against null itself and returns null rather than an
                // empty collection in that case.
                if (collTestaDB != null)
                {
                    foreach (Barcode_MappaturaTesta testaDB in collTestaDB)
                    {
                        TestaMappaturaBarcode testaMappa = TestaMappaturaBarcode.GetTestataMappaturaBF(testaDB);
                        collTestaMappa.Add(testaMappa);
                    }
                    return collTestaMappa;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// Converte l'oggetto Mapping Barcode Testata nell'oggetto TestaMappaturaBarcode
        /// </summary>
        /// <param name="testaDB">Oggetto da trasformare</param>
        /// <returns>null in caso di errore</returns>
        private static TestaMappaturaBarcode GetTestataMappaturaBF(Barcode_MappaturaTesta testaDB)
        {
            string lsNomeMetodo = "GetTestataMappaturaBF";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);
            try
            {
                // Copies the three stored columns straight into the private fields, bypassing the
                // property setters.
                TestaMappaturaBarcode testaMappa = new TestaMappaturaBarcode(TestaMappaturaBarcode.senderStatico);
                   testaMappa._CodCategoria = testaDB.CodCategoria;
                   testaMappa._Codice = testaDB.Codice;
                   testaMappa._Descrizione = testaDB.Descrizione;
                   return testaMappa;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }


        #endregion

        #region Metodi statici

        /// <summary>
        /// Recupera la testata di mapping indicata.
        /// </summary>
        /// <param name="CodiceTestataMappatura">PK</param>
        /// <returns></returns>
        public static TestaMappaturaBarcode GetByPk(int CodiceTestataMappatura)
        {
            string lsNomeMetodo = "GetByPk";
            string lsChiamante = GetChiamante(NomeClasse, lsNomeMetodo);

            try
            {
                Barcode_MappaturaTesta testataMappaturaDB = Barcode_MappaturaTesta.GetByPk(CodiceTestataMappatura);
                // A key with no record gives null and raises no error; GetByCategoriaTestata in
                // the body class relies on this to detect a missing header.
                if (testataMappaturaDB == null)
                {
                    return null;
                }

                //converto l'oggetto db in un oggetto business
                return TestaMappaturaBarcode.GetTestataMappaturaBF(testataMappaturaDB);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, lsChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }

        }

        #endregion

    }


    /// <summary>
    /// classe business
    /// </summary>
    [Serializable]
    public class TestaMappaturaBarcode_Collection : List<TestaMappaturaBarcode>
    {
        /// <summary>
        /// A stored value independent of Count; adding or removing items does not change it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public TestaMappaturaBarcode_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
