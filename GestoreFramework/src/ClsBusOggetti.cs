/*
 * Loads records of the BUS_Oggetti table through the DB layer and turns them into ClsBusOggetti
 * instances, converting each "S"/"N" flag column into a bool. Every static read goes through
 * ValorizzaClasseByDB or ValorizzaCollectionByDB. On an exception, a read reports it to
 * ClsGestioneMessaggi with the shared senderStatico and returns null for a single record or an
 * empty collection for a list, so callers never see the exception. Update writes back only two
 * columns of an existing record, and GetCampiOggettoPerAssociazioneMultifileTabBase turns a
 * record's CampiSalvataggioDoc into an array of field names.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Oggetto del gestionale (tabella BUS_Oggetti)
    /// </summary>
    public class ClsBusOggetti : Cls_Base
    {
        /// <summary>
        /// Sender passed to the message handler by the static reads; it is shared by every caller
        /// and stays null until some code assigns it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsBusOggetti";

        /// <summary>
        /// List type returned by all the collection reads below, including the empty fallback used
        /// on errors.
        /// </summary>
        [Serializable]
        public class BUS_Oggetti_Collection : List<ClsBusOggetti>
        {
        }

        #region Costruttori
        public ClsBusOggetti()
        {
        }

        /// <summary>
        /// Fills only the nine values given; CampoRegistro, FunzioneNomeFascicolo, the Desc*
        /// decoding fields and the AmmetteRegistro, AmmetteArchAuto, AmmetteArchConBarcode and
        /// AmmetteFascAuto flags keep their defaults (null or false).
        /// </summary>
        public ClsBusOggetti(string codice, string descrizione, string tabellaGestionale, string campoRicerca, string campoTipoDoc,
                             bool ammetteTipoDoc, string campoSerie, bool ammetteSerie, string campiSalvataggioDoc)
        {
            Codice = codice;
            Descrizione = descrizione;
            TabellaGestionale = tabellaGestionale;
            CampoRicerca = campoRicerca;
            CampoTipoDoc = campoTipoDoc;
            AmmetteTipoDoc = ammetteTipoDoc;
            CampoSerie = campoSerie;
            AmmetteSerie = ammetteSerie;
            CampiSalvataggioDoc = campiSalvataggioDoc;
        }
        #endregion

        #region Proprietà
        public string Codice { get; set; }
        public string Descrizione { get; set; }
        public string TabellaGestionale { get; set; }
        public string CampoRicerca { get; set; }
        public string CampoTipoDoc { get; set; }
        public string CampoSerie { get; set; }
        public string CampoRegistro { get; set; }
        public string CampiSalvataggioDoc { get; set; }
        public string FunzioneNomeFascicolo { get; set; }
        public string DescNomeCampoTabPrincipale { get; set; }
        public string DescTabDecodifica { get; set; }
        public string DescKeyTabDecodifica { get; set; }
        public string DescNomeCampoTabDecodifica { get; set; }
        public string DescNomeCampoRestituito { get; set; }
        public bool AmmetteTipoDoc { get; set; }
        public bool AmmetteSerie { get; set; }
        public bool AmmetteRegistro { get; set; }
        public bool AmmetteArchAuto { get; set; }
        public bool AmmetteArchConBarcode { get; set; }
        public bool AmmetteFascAuto { get; set; }
        #endregion

        #region Converter
        private static ClsBusOggetti ValorizzaClasseByDB(DB.BUS_Oggetti objDb)
        {
            ClsBusOggetti obj = new ClsBusOggetti();
            obj.Codice = objDb.Codice;
            obj.Descrizione = objDb.Descrizione;
            obj.TabellaGestionale = objDb.TabellaGestionale;
            obj.CampoRicerca = objDb.CampoRicerca;
            obj.CampoTipoDoc = objDb.CampoTipoDoc;
            obj.CampoSerie = objDb.CampoSerie;
            obj.CampoRegistro = objDb.CampoRegistro;
            obj.CampiSalvataggioDoc = objDb.CampiSalvataggioDoc;
            obj.FunzioneNomeFascicolo = objDb.FunzioneNomeFascicolo;
            obj.DescNomeCampoTabPrincipale = objDb.DescNomeCampoTabPrincipale;
            obj.DescTabDecodifica = objDb.DescTabDecodifica;
            obj.DescKeyTabDecodifica = objDb.DescKeyTabDecodifica;
            obj.DescNomeCampoTabDecodifica = objDb.DescNomeCampoTabDecodifica;
            obj.DescNomeCampoRestituito = objDb.DescNomeCampoRestituito;
            // A flag is true only for the exact string "S": "N", null, lowercase "s" or "S " with
            // a trailing space all give false.
            obj.AmmetteTipoDoc = objDb.AmmetteTipoDoc == "S";
            obj.AmmetteSerie = objDb.AmmetteSerie == "S";
            obj.AmmetteRegistro = objDb.AmmetteRegistro == "S";
            obj.AmmetteArchAuto = objDb.AmmetteArchAuto == "S";
            obj.AmmetteArchConBarcode = objDb.AmmetteArchConBarcode == "S";
            obj.AmmetteFascAuto = objDb.AmmetteFascAuto == "S";
            return obj;
        }

        /// <summary>
        /// A null DB collection yields an empty list, so callers can enumerate the result without a
        /// null check.
        /// </summary>
        private static BUS_Oggetti_Collection ValorizzaCollectionByDB(DB.BUS_Oggetti_Collection objColDb)
        {
            BUS_Oggetti_Collection objCol = new BUS_Oggetti_Collection();
            if (objColDb != null)
            {
                foreach (DB.BUS_Oggetti objDb in objColDb)
                {
                    objCol.Add(ValorizzaClasseByDB(objDb));
                }
            }
            return objCol;
        }
        #endregion

        #region Metodi Database
        /// <summary>
        /// Returns null both when no record has the key and when the lookup throws; only the second
        /// case raises a message.
        /// </summary>
        public static ClsBusOggetti GetByPK(object codice)
        {
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, "GetByPK");
            try
            {
                DB.BUS_Oggetti objDb = DB.BUS_Oggetti.GetByPk(codice);
                if (objDb != null) return ValorizzaClasseByDB(objDb);
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        public static BUS_Oggetti_Collection GetAllVisible(bool bVisibile)
        {
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, "GetAllVisible");
            try
            {
                // The bool becomes the "S"/"N" value passed to the DB query; for example, false
                // selects the records marked "N".
                return ValorizzaCollectionByDB(DB.BUS_Oggetti.GetAllVisibile(bVisibile ? "S" : "N"));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return new BUS_Oggetti_Collection();
            }
        }

        /// <summary>
        /// Oggetti visibili preceduti da un elemento vuoto
        /// </summary>
        public static BUS_Oggetti_Collection GetAllVisibleForCombo(bool bVisibile)
        {
            // Inserting at index 0 puts the blank entry first, so a list of 3 objects becomes 4
            // with the blank on top; if the read failed, the result holds only the blank entry.
            BUS_Oggetti_Collection objCol = GetAllVisible(bVisibile);
            objCol.Insert(0, new ClsBusOggetti() { Codice = "", Descrizione = "" });
            return objCol;
        }

        public static BUS_Oggetti_Collection GetAllFl_Diff(bool bFl_Diff)
        {
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, "GetAllFl_Diff");
            try
            {
                // Same "S"/"N" translation as GetAllVisible, passed to the GetAllFl_Diff query.
                return ValorizzaCollectionByDB(DB.BUS_Oggetti.GetAllFl_Diff(bFl_Diff ? "S" : "N"));
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return new BUS_Oggetti_Collection();
            }
        }

        public static BUS_Oggetti_Collection GetAllCollectionFascicolazione()
        {
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, "GetAllCollectionFascicolazione");
            try
            {
                return ValorizzaCollectionByDB(DB.BUS_Oggetti.GetAllCollectionFascicolazione());
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzioneChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return new BUS_Oggetti_Collection();
            }
        }

        /// <summary>
        /// Aggiorna sul record i dati modificabili (nome fascicolo e parametri della funzione)
        /// </summary>
        public bool Update()
        {
            string NomeFunzioneChiamante = GetChiamante(NomeClasse, "Update");
            try
            {
                // The record is reloaded by Codice so that only the two columns assigned below
                // change; the other properties of this instance are not written back.
                DB.BUS_Oggetti objDb = DB.BUS_Oggetti.GetByPk(Codice);
                // A Codice with no stored record gives false without raising any message.
                if (objDb == null) return false;
                objDb.CampiSalvataggioDoc = CampiSalvataggioDoc;
                objDb.FunzioneNomeFascicolo = FunzioneNomeFascicolo;
                objDb.Update();
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzioneChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// Campi chiave dell'oggetto (CampiSalvataggioDoc) a cui si possono legare i campi di una tabella di base multifile
        /// </summary>
        public string[] GetCampiOggettoPerAssociazioneMultifileTabBase(string codOggetto)
        {
            // Reads the stored record for codOggetto, not the values held by this instance; a
            // missing record or an empty field gives null.
            ClsBusOggetti oggetto = GetByPK(codOggetto);
            if (oggetto == null || string.IsNullOrEmpty(oggetto.CampiSalvataggioDoc)) return null;
            // Splits on commas, trims each piece and drops empty ones; for example, "CodCli,
            // Anno,,Numero " gives ["CodCli", "Anno", "Numero"]. A value made only of commas and
            // spaces gives an empty array, not null.
            return oggetto.CampiSalvataggioDoc.Split(',').Select(x => x.Trim()).Where(x => x.Length > 0).ToArray();
        }
    }
}
