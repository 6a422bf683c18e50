/*
 * Tracks each electronic invoice in a console table, one row per invoice, holding its states, its
 * SDI and PEC references and a link to the archived document. Each row is mirrored in nullable
 * fields and copied to and from the data-layer FE_Consolle record by ValorizzaRecord and
 * ValorizzaClasseByDB. The static import path reads a signed or plain XML file, detects the schema
 * version, deserializes it and can validate it, resolves the document type, category and company,
 * and builds a ClsDocumento. AggiornaConsolle then inserts a row pointing at that document.
 * Delete, UndoStato and CambioStato change rows, with IsModificabile guarding deletion and
 * regeneration; most methods report failure through a bool or null plus a ref error string instead
 * of throwing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Utility;
using GestoreMessaggi;
using GestoreFiles;
using DB;
using System.Xml.Serialization;

namespace GestoreFramework
{
    /// <summary>
    /// classe per la gestione della consolle di fatturazione eletttonica
    /// </summary>
    public class ClsFE_Consolle : Cls_Base
    {
        #region Variabili
        /// <summary>
        /// Primary key of the console row; it stays null until Insert assigns max+1, and Delete and
        /// UndoStato refuse to act while it has no value.
        /// </summary>
        private int? _ID_Record = null;
        private int? _CodiceCategoria = null;
        /// <summary>
        /// Together with CodiceCategoria this identifies the linked ClsDocumento; every method that
        /// touches the document needs both to have a value.
        /// </summary>
        private int? _ChiaveRecordCategoria = null;
        /// <summary>
        /// Held only in memory: neither ValorizzaRecord nor ValorizzaClasseByDB maps this field or
        /// the next one, so they are never saved or loaded.
        /// </summary>
        private int? _CodiceCategoriaPDF = null;
        private int? _ChiaveRecordCategoriaPDF = null;
        private string _CodiceDitta = null;
        private string _CodiceDittaImprontaInformatica = null;
        /// <summary>
        /// Key into the ClsFE_Stati table; the values "ARC" and "FIR" get special handling in
        /// UndoStato and CambioStato, and AggiornaConsollePostImport picks between them.
        /// </summary>
        private string _StatoCodice = null;
        /// <summary>
        /// StatoSDI and StatoPA are overwritten together from the CodiceSdi and CodicePA of the
        /// ClsFE_Stati row whenever CambioStato runs.
        /// </summary>
        private string _StatoSDI = null;
        private string _StatoPA = null;
        private string _NomeFileOriginale = null;
        /// <summary>
        /// Identifier assigned on the SDI side; DataInvioSdi below is cleared by CambioStato when
        /// the state goes back to "FIR" or "ARC".
        /// </summary>
        private string _IdSdi = null;
        private DateTime? _DataInvioSdi = null;
        private DateTime? _DataPresaInCaricoPA = null;
        /// <summary>
        /// Searched by GetByU_MsgIdPec; CambioStato resets it to an empty string, not null, when
        /// the state returns to "FIR" or "ARC".
        /// </summary>
        private string _U_MsgIdPec = null;
        private DateTime? _DataGenerazioneXML = null;
        private string _Note = null;
        private DateTime? _DocData = null;
        private string _DocNum = null;
        private string _DocTipo = null;
        private string _DocCliente = null;
        private string _DocClienteRagioneSociale = null;
        private string _DocSerie = null;
        /// <summary>
        /// Set to ClsFramework.Login only when AggiornaConsolle runs with manuale true; automatic
        /// inserts leave it null.
        /// </summary>
        private string _LoginModStatoManuale = null;
        /// <summary>
        /// "M" marks a manually archived row, written by the manual branch of AggiornaConsolle;
        /// other inserts leave it null.
        /// </summary>
        private string _TipoArchiviazione = null;
        private string _StatoDocEasy = null;
        /// <summary>
        /// Any value above zero makes IsModificabile skip the DocEasy state check, because the row
        /// counts as already sent to a provider.
        /// </summary>
        private int? _IdProvider = null;
        private string _NomeFileInvioProvider = null;
        /// <summary>
        /// Never saved: the mapping methods ignore it, so each instance built from the database
        /// starts with false.
        /// </summary>
        private bool _Selezionato = false;
        private DateTime? _dataregistrazione = null;
        private int? _numeroregistrazione = null;
        #endregion

        #region Costante tn
        /// <summary>
        /// Passed together with each method's own name to Cls_Base.GetChiamante at the start of the
        /// data-access methods.
        /// </summary>
        private const string NomeClasse = "ClsFE_Consolle";
        #endregion

        #region Proprietà
        /// <summary>
        /// Plain pass-through properties; the mapping methods copy them one by one, so a new column
        /// needs a field, a property and a line in both ValorizzaRecord and ValorizzaClasseByDB.
        /// </summary>
        public int? ID_Record { get => _ID_Record; set => _ID_Record = value; }
        public int? CodiceCategoria { get => _CodiceCategoria; set => _CodiceCategoria = value; }
        public int? ChiaveRecordCategoria { get => _ChiaveRecordCategoria; set => _ChiaveRecordCategoria = value; }
        public int? CodiceCategoriaPDF { get => _CodiceCategoriaPDF; set => _CodiceCategoriaPDF = value; }
        public int? ChiaveRecordCategoriaPDF { get => _ChiaveRecordCategoriaPDF; set => _ChiaveRecordCategoriaPDF = value; }
        public string CodiceDitta { get => _CodiceDitta; set => _CodiceDitta = value; }
        public string CodiceDittaImprontaInformatica { get => _CodiceDittaImprontaInformatica; set => _CodiceDittaImprontaInformatica = value; }
        public string StatoCodice { get => _StatoCodice; set => _StatoCodice = value; }
        public string StatoSDI { get => _StatoSDI; set => _StatoSDI = value; }
        public string StatoPA { get => _StatoPA; set => _StatoPA = value; }
        public string NomeFileOriginale { get => _NomeFileOriginale; set => _NomeFileOriginale = value; }
        public string IdSdi { get => _IdSdi; set => _IdSdi = value; }
        public DateTime? DataInvioSdi { get => _DataInvioSdi; set => _DataInvioSdi = value; }
        public DateTime? DataPresaInCaricoPA { get => _DataPresaInCaricoPA; set => _DataPresaInCaricoPA = value; }
        public string U_MsgIdPec { get => _U_MsgIdPec; set => _U_MsgIdPec = value; }
        public DateTime? DataGenerazioneXML { get => _DataGenerazioneXML; set => _DataGenerazioneXML = value; }
        public string Note { get => _Note; set => _Note = value; }
        public DateTime? DocData { get => _DocData; set => _DocData = value; }
        public string DocNum { get => _DocNum; set => _DocNum = value; }
        public string DocTipo { get => _DocTipo; set => _DocTipo = value; }
        public string DocCliente { get => _DocCliente; set => _DocCliente = value; }
        public string DocClienteRagioneSociale { get => _DocClienteRagioneSociale; set => _DocClienteRagioneSociale = value; }
        public string DocSerie { get => _DocSerie; set => _DocSerie = value; }
        public string LoginModStatoManuale { get => _LoginModStatoManuale; set => _LoginModStatoManuale = value; }
        public string TipoArchiviazione { get => _TipoArchiviazione; set => _TipoArchiviazione = value; }
        public bool Selezionato { get => _Selezionato; set => _Selezionato = value; }
        /// <summary>
        /// Stato del documento easy... valorizzato quando il documento nastrio nel doceasy...
        /// </summary>
        public string StatoDocEasy { get => _StatoDocEasy; set => _StatoDocEasy = value; }
        /// <summary>
        /// id del provider dove è stato inserito documento easy... 
        /// </summary>
        public int? IdProvider { get => _IdProvider; set => _IdProvider = value; }
        /// <summary>
        /// nome del file inviato al provider....
        /// </summary>
        public string NomeFileInvioProvider { get => _NomeFileInvioProvider; set => _NomeFileInvioProvider = value; }
        /// <summary>
        /// numero di registrazione del documento easy...
        /// </summary>
        public int? numeroregistrazione { get => _numeroregistrazione; set => _numeroregistrazione = value; }
        /// <summary>
        /// Data di registrazione del documento easy...
        /// </summary>
        public DateTime? dataregistrazione { get => _dataregistrazione; set => _dataregistrazione = value; }
        #endregion

        #region Costruttori
        /// <summary>
        /// Contruttore base
        /// </summary>
        public ClsFE_Consolle() : base() { }
        /// <summary>
        /// Costruttore con riferimento al sender
        /// </summary>
        /// <param name="senderPerGestore">Riferimento al sender presente nello standard</param>
        public ClsFE_Consolle(object senderPerGestore) : base(senderPerGestore) { }
        #endregion

        #region Metodi privati
        /// <summary>
        /// Metodo che ValorizzaRecord il record...
        /// </summary>
        /// <returns></returns>
        private FE_Consolle ValorizzaRecord()
        {

            // Builds a fresh data-layer record from the current in-memory values, so Insert,
            // Update and Delete always act on what the caller last set, not on what is stored;
            // Selezionato and the two PDF fields are left out.
            FE_Consolle objreturn = new FE_Consolle
            {
                ID_Record = this.ID_Record,
                CodiceCategoria = this.CodiceCategoria,
                ChiaveRecordCategoria = this.ChiaveRecordCategoria,
                CodiceDitta = this.CodiceDitta,
                CodiceDittaImprontaInformatica  = this.CodiceDittaImprontaInformatica,
                StatoCodice = this.StatoCodice,
                StatoSDI = this.StatoSDI,
                StatoPA = this.StatoPA,
                NomeFileOriginale = this.NomeFileOriginale,
                IdSdi = this.IdSdi,
                DataInvioSdi = this.DataInvioSdi,
                DataPresaInCaricoPA = this.DataPresaInCaricoPA,
                U_MsgIdPec = this.U_MsgIdPec,
                Note = this.Note,
                DocData = this.DocData,
                DocNum = this.DocNum,
                DocTipo = this.DocTipo,
                DocCliente = this.DocCliente,
                DocClienteRagioneSociale = this.DocClienteRagioneSociale,
                DocSerie = this.DocSerie,
                DataGenerazioneXML = this.DataGenerazioneXML,
                LoginModStatoManuale = this.LoginModStatoManuale,
                TipoArchiviazione = this.TipoArchiviazione,
                StatoDocEasy = this.StatoDocEasy,
                IdProvider = this.IdProvider,
                NomeFileInvioProvider = this.NomeFileInvioProvider,
                numeroregistrazione = this.numeroregistrazione,
                dataregistrazione = this.dataregistrazione
            };
            return objreturn;
        }
        /// <summary>
        /// metodo che valorizza una classe fe_consolle a partire da un risultato db di tipo ...
        /// </summary>
        /// <param name="objDb"></param>
        /// <returns></returns>
        private static ClsFE_Consolle ValorizzaClasseByDB(FE_Consolle objDb)
        {
            // Reverse of ValorizzaRecord: it creates a new instance through the parameterless
            // constructor, so instances built from the database carry no sender reference.
            ClsFE_Consolle objReturn = new ClsFE_Consolle
            {
                ID_Record = objDb.ID_Record,
                CodiceCategoria = objDb.CodiceCategoria,
                ChiaveRecordCategoria = objDb.ChiaveRecordCategoria,
                CodiceDitta = objDb.CodiceDitta,
                CodiceDittaImprontaInformatica = objDb.CodiceDittaImprontaInformatica,
                StatoCodice = objDb.StatoCodice,
                StatoSDI = objDb.StatoSDI,
                StatoPA = objDb.StatoPA,
                NomeFileOriginale = objDb.NomeFileOriginale,
                IdSdi = objDb.IdSdi,
                DataInvioSdi = objDb.DataInvioSdi,
                DataPresaInCaricoPA = objDb.DataPresaInCaricoPA,
                U_MsgIdPec = objDb.U_MsgIdPec,
                Note = objDb.Note,
                DocData = objDb.DocData,
                DocNum = objDb.DocNum,
                DocTipo = objDb.DocTipo,
                DocCliente = objDb.DocCliente,
                DocClienteRagioneSociale = objDb.DocClienteRagioneSociale,
                DocSerie = objDb.DocSerie,
                DataGenerazioneXML = objDb.DataGenerazioneXML,
                LoginModStatoManuale = objDb.LoginModStatoManuale,
                TipoArchiviazione = objDb.TipoArchiviazione,
                StatoDocEasy = objDb.StatoDocEasy,
                IdProvider = objDb.IdProvider,
                NomeFileInvioProvider = objDb.NomeFileInvioProvider,
                numeroregistrazione = objDb.numeroregistrazione, 
                dataregistrazione = objDb.dataregistrazione
            };
            return objReturn;
        }


        #endregion

        #region Metodi public static
        /// <summary>
        /// metodo per effettuare l'aggiornamento della consolle post import manuale....
        /// </summary>
        /// <param name="bViewMessage"></param>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="bfirmato"></param>
        /// <param name="tipodocFe"></param>
        /// <param name="docFatturaElettronicaXml"></param>
        /// <param name="idConsolle"></param>
        /// <param name="MsgErrore"></param>
        /// <returns></returns>
        public static bool AggiornaConsollePostImport(bool bViewMessage, string dittaImprontaInf, bool bfirmato, ClsFE_TipoDocumento tipodocFe, ClsDocumento docFatturaElettronicaXml, ref int idConsolle, ref string MsgErrore)
        {
            // Manual-import wrapper around AggiornaConsolle with manuale true, so the new row
            // carries the current login and archive type "M".
            try
            {
                // Example: bfirmato true gives initial state "FIR"; false keeps "ARC".
                string stato = "ARC";
                if (bfirmato)
                {
                    stato = "FIR";
                }
                // On success AggiornaConsolle writes the new row id into idConsolle through the
                // ref parameter.
                if (AggiornaConsolle(ClsFramework.CodiceDitta, dittaImprontaInf, tipodocFe, docFatturaElettronicaXml, true, stato, ref idConsolle, ref MsgErrore))
                {
                    // MsgErrore is overwritten with the description of Errore_3200 on success too,
                    // so callers get message text in both outcomes and must use the return value
                    // to tell them apart.
                    MsgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_3200);
                    if (bViewMessage)
                    {
                        // When bViewMessage is true the same text is shown through GeneraErrore
                        // with origin DaWeb; every later failure branch in this class's import
                        // path follows this pattern.
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgErrore, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return true;
                }
                else
                {
                    // The detailed error filled by AggiornaConsolle is passed as the argument of
                    // the Errore_3201 description, so it ends up inside the final message.
                    MsgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_3201, MsgErrore);
                    if (bViewMessage)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgErrore, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return false;
                }
            }
            catch (Exception ex)
            {
                // ex.ToString() keeps the exception type and stack trace in the message, not just
                // ex.Message.
                MsgErrore = ex.ToString();
                if (bViewMessage)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", MsgErrore, ClsStrutture.enumTipoErrore.DaWeb);
                }
                return false;
            }

        }

        /// <summary>
        /// Metodo che restituisce il clsdocumento del file scelto...
        /// </summary>
        /// <param name="fileImportToImport"></param>
        /// <param name="bViewMessage"></param>
        /// <param name="bValorizzaDatiFissiXml"></param>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="bfirmato"></param>
        /// <param name="tipodocFe"></param>
        /// <param name="MsgError"></param>
        /// <param name="doc"></param>
        /// <param name="dtData"></param>
        /// <param name="strCodiceFiscale"></param>
        /// <param name="strPartitaIva"></param>
        /// <param name="strSerieNumero"></param>
        /// <param name="strRagioneSociale"></param>
        /// <param name="tipoDocGestionale"></param>
        /// <param name="CodiceFiscalePrestatore"></param>
        /// <returns></returns>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaImprontaInf, ref bool bfirmato, ref ClsFE_TipoDocumento tipodocFe,
            ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva,
            ref string strSerieNumero, ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore)
        {
            // The deserialized invoice object and the detected version are received into locals
            // and dropped; this overload ends in the full one with bRinominafileParametro true,
            // through the overload that fixes that flag.
            Object objFatturaElettronica = null;
            ClsVersione.VersioneFatturaElettronica versione = default(ClsVersione.VersioneFatturaElettronica);
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaImprontaInf, ref bfirmato, ref tipodocFe,
                ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva,
                ref strSerieNumero, ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore, ref objFatturaElettronica, ref versione);
        }


        /// <summary>
        /// Metodo che restituisce il clsdocumento del file scelto...
        /// </summary>
        /// <param name="fileImportToImport"></param>
        /// <param name="bViewMessage"></param>
        /// <param name="bValorizzaDatiFissiXml"></param>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="bfirmato"></param>
        /// <param name="tipodocFe"></param>
        /// <param name="MsgError"></param>
        /// <param name="doc"></param>
        /// <param name="dtData"></param>
        /// <param name="strCodiceFiscale"></param>
        /// <param name="strPartitaIva"></param>
        /// <param name="strSerieNumero"></param>
        /// <param name="strRagioneSociale"></param>
        /// <param name="tipoDocGestionale"></param>
        /// <param name="CodiceFiscalePrestatore"></param>
        /// <returns></returns>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaImprontaInf, ref bool bfirmato, ref ClsFE_TipoDocumento tipodocFe,
            ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva,
            ref string strSerieNumero, ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore, bool bRinominafileParametro)
        {
            // Same as the previous overload, but it forwards the caller's bRinominafileParametro
            // instead of letting it default to true.
            Object objFatturaElettronica = null;
            ClsVersione.VersioneFatturaElettronica versione = default(ClsVersione.VersioneFatturaElettronica);
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaImprontaInf, ref bfirmato, ref tipodocFe,
                ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva,
                ref strSerieNumero, ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore, ref objFatturaElettronica, ref versione,bRinominafileParametro);
        }
        /// <summary>
        /// Metodo che restituisce il clsdocumento del file scelto attraverso import manuale...
        /// </summary>
        /// <returns></returns>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaImprontaInf, ref bool bfirmato, ref ClsFE_TipoDocumento tipodocFe,
            ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva,
            ref string strSerieNumero, ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore,
            ref Object objFatturaElettronica, ref ClsVersione.VersioneFatturaElettronica versione)
        {
            // Fixes bRinominafileParametro to true and hands everything else to the full overload
            // unchanged.
            return GetDocFatturaElettronicaImportManuale(fileImportToImport, bViewMessage, bValorizzaDatiFissiXml, ref dittaImprontaInf, ref bfirmato, ref tipodocFe,
                ref MsgError, ref doc, ref dtData, ref strCodiceFiscale, ref strPartitaIva,
                ref strSerieNumero, ref strRagioneSociale, ref tipoDocGestionale, ref CodiceFiscalePrestatore,
                ref objFatturaElettronica, ref versione, true);
        }

        /// <summary>
        /// Metodo che restituisce il clsdocumento del file scelto attraverso import manuale...
        /// </summary>
        /// <returns></returns>
        public static bool GetDocFatturaElettronicaImportManuale(string fileImportToImport, bool bViewMessage, bool bValorizzaDatiFissiXml, ref string dittaImprontaInf, ref bool bfirmato, ref ClsFE_TipoDocumento tipodocFe,
            ref string MsgError, ref ClsDocumento doc, ref DateTime dtData, ref string strCodiceFiscale, ref string strPartitaIva,
            ref string strSerieNumero, ref string strRagioneSociale, ref string tipoDocGestionale, ref string CodiceFiscalePrestatore,
            ref Object objFatturaElettronica, ref ClsVersione.VersioneFatturaElettronica versione,bool bRinominafileParametro)

        {
            // fileXmlToInvioFE always stays the path the caller chose; xmlNoFirmaFileXmlToInvioFE
            // starts equal to it and is replaced by the extracted XML path only when the file is
            // signed.
            string fileXmlToInvioFE = fileImportToImport;
            string xmlNoFirmaFileXmlToInvioFE = fileXmlToInvioFE;

            string estensione = "";
            // The extension alone decides whether the file is handled as a signed envelope.
            GestoreFiles.ClsGestoreFiles.TrovaEstensione(fileXmlToInvioFE, out estensione);

            // Reset before detection; it can still become true later if the XML itself carries an
            // embedded signature value.
            bfirmato = false;
            // Both the signed-file extension and the time-stamped extension go through extraction;
            // the bitwise | evaluates both comparisons, which only read strings.
            if (estensione.Equals(ClsGestoreFiles.GetEstensioneFileFirmato()) | estensione.Equals(ClsGestoreFiles.GetEstensioneFileMarcatoTemporalmente()))
            {
                bfirmato = true;

                ClsSecurity objSecurity = new ClsSecurity();
                // Extraction writes the inner XML to a separate file and returns its path in
                // xmlNoFirmaFileXmlToInvioFE; that file is deleted further down after its
                // attributes are read.
                if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(fileXmlToInvioFE, out xmlNoFirmaFileXmlToInvioFE,
                                                estensione, true))
                {
                    // An extraction reported as successful but with an empty path is treated like
                    // a failed one, with the same Errore_1301.
                    if (string.IsNullOrEmpty(xmlNoFirmaFileXmlToInvioFE))
                    {
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1301);
                        if (bViewMessage)
                        {
                            ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                        }
                        return false;
                    }
                }
                else
                {
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1301);
                    if (bViewMessage)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return false;
                }

            }
            // The version is read from the unsigned XML; for any version other than V1_1 and V1_2
            // neither branch below runs, tipoDocGestionale stays empty and objFatturaElettronica
            // keeps the caller's value.
            if (!ClsVersione.GetVersioneXmlFatturaElettr(xmlNoFirmaFileXmlToInvioFE, out versione))
            {
                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1303);
                if (bViewMessage)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                }
                return false;
            }
            // Collects the XSD validation text; several later messages append it, so its content
            // reaches errors raised well after validation.
            String strError = "";
            tipoDocGestionale = ""; //TD01 … TD24
            // Filled only from an embedded XML signature value; if it ends non-empty the document
            // is marked signed at the end, whatever the extension was.
            String signature = null;
            // Stays empty unless the document type needs a specific series, in which case
            // EstraiSerie fills it.
            String serie = "";


            if (versione == ClsVersione.VersioneFatturaElettronica.V1_1)
            {
                FattElettr_1_1.FatturaElettronicaType objInvioFileFatturaElettronicaXml = null;
                // Deserializes straight into the 1.1 schema type; the cast relies on
                // DeSerializeFromFile returning an instance of the requested type.
                objInvioFileFatturaElettronicaXml =
                    (FattElettr_1_1.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(
                        xmlNoFirmaFileXmlToInvioFE, typeof(FattElettr_1_1.FatturaElettronicaType));
                // Handed back through the ref parameter so callers of the full overload can read
                // the parsed invoice.
                objFatturaElettronica = objInvioFileFatturaElettronicaXml;
                ClsXml objClsXml = new ClsXml();
                // Schema validation runs only when the global parameter enables it; otherwise
                // malformed content shows up only when fields are read below.
                if (ClsParametri.getControllaValidazioneXml())
                {
                    // Validates against the 1.1 XSD, and on failure strError holds the validator's
                    // text for the Errore_1304 message.
                    if (!objClsXml.ValidazioneXml(xmlNoFirmaFileXmlToInvioFE, objClsXml.XsdFatturaElettronica_v1_1, ref strError))
                    {
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1304, strError);
                        if (bViewMessage)
                        {
                            ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                        }
                        return false;
                    }
                }
                // Reading the type from the first body throws on any null link or an empty body
                // array; the catch turns any such failure into Errore_1305.
                try
                {
                    tipoDocGestionale =
                        objInvioFileFatturaElettronicaXml.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.
                            TipoDocumento.ToString();
                }
                catch
                {
                    // Appends to whatever MsgError already held, together with strError, so
                    // earlier text from the caller is kept in front.
                    MsgError = (MsgError + strError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1305));
                    if (bViewMessage)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return false;
                }
                // Each link is checked for null before SignatureValue.Value is read, because an
                // unsigned XML leaves these members empty.
                if (objInvioFileFatturaElettronicaXml != null)
                    if (objInvioFileFatturaElettronicaXml.Signature != null)
                        if (objInvioFileFatturaElettronicaXml.Signature.SignatureValue != null)
                            signature = objInvioFileFatturaElettronicaXml.Signature.SignatureValue.Value.ToString();

            }
            else if (versione == ClsVersione.VersioneFatturaElettronica.V1_2)
            {
                // Same flow as the 1.1 branch, using the 1.2 schema type and XSD.
                FattElettr_1_2.FatturaElettronicaType objInvioFileFatturaElettronicaXml = null;
                objInvioFileFatturaElettronicaXml =
                    (FattElettr_1_2.FatturaElettronicaType)ClsUtilityXml.DeSerializeFromFile(
                    xmlNoFirmaFileXmlToInvioFE, typeof(FattElettr_1_2.FatturaElettronicaType));
                objFatturaElettronica = objInvioFileFatturaElettronicaXml;
                ClsXml objClsXml = new ClsXml();
                if (ClsParametri.getControllaValidazioneXml())
                {
                    if (!objClsXml.ValidazioneXml(xmlNoFirmaFileXmlToInvioFE, objClsXml.XsdFatturaElettronica_v1_2, ref strError))
                    {
                        // In this branch the validation message is appended to the existing
                        // MsgError, whereas the 1.1 branch replaces it.
                        MsgError = (MsgError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1304, strError));
                        if (bViewMessage)
                        {
                            ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                        }
                        return false;
                    }
                }
                try
                {
                    // Example: a body whose TipoDocumento is TD01 yields the string "TD01" through
                    // the enum's ToString.
                    tipoDocGestionale = objInvioFileFatturaElettronicaXml.FatturaElettronicaBody[0].DatiGenerali.DatiGeneraliDocumento.TipoDocumento.ToString();
                }
                catch
                {
                    // Unlike the 1.1 branch, strError is not part of this message.
                    MsgError = (MsgError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1305));
                    if (bViewMessage)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return false;
                }
                // le fatture elett in formato tnotificatore arrivano erroneamente senza la terza sbustaura quindi il file da considerarsi firmato non risuta avere la firma...
                // ma il prospetto risulta firmato (perchè effettivamente contiene la firma). Valorizza la proprietà Is Firmtao del documento...
                if (objInvioFileFatturaElettronicaXml != null)
                    if (objInvioFileFatturaElettronicaXml.Signature != null)
                        if (objInvioFileFatturaElettronicaXml.Signature.SignatureValue != null)
                            signature = objInvioFileFatturaElettronicaXml.Signature.SignatureValue.Value.ToString();
            }
            // Only document types configured with a specific series, not just the "*" wildcard,
            // need the series read from the XML before the type lookup.
            if (ClsFE_TipoDocumento.IsPresenteSerieNoAsterisco(tipoDocGestionale))
            {
                string Mess = "";
                // Reads the series from the unsigned XML; failure stops the import with the
                // message that EstraiSerie returns.
                if (!ClsFE_TipoDocumento.EstraiSerie(xmlNoFirmaFileXmlToInvioFE, true, out serie, out Mess))
                {
                    MsgError = "Errore durante la lettura della serie documento. " + Mess;
                    if (bViewMessage)
                    {
                        ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                    }
                    return false;
                }
                // Can return null when no row matches this type and series pair; the wildcard
                // fallback below then applies.
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, serie);
            }

            // Fallback to the wildcard series: if no type was resolved, or the resolved one has no
            // CodFE, the lookup is retried with "*". Example: "TD01" with no series-specific row
            // looks up ("TD01", "*"). A caller-supplied tipodocFe with a CodFE is kept when the
            // series step did not run.
            if (tipodocFe == null)
            {
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");
            }
            else if(tipodocFe.CodFE == null)
            {
                tipodocFe = ClsFE_TipoDocumento.GetByTipoDocumentoSerie(tipoDocGestionale, "*");
            }
            // Still null after the wildcard lookup means the type is not configured at all; the
            // message names tipoDocGestionale.
            if (tipodocFe == null)
            {
                MsgError = (MsgError + strError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1306, tipoDocGestionale));
                if (bViewMessage)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                }
                return false;
            }
            // The document type's CodiceCategoria decides which archive category the imported file
            // goes into.
            TestaCategoria objCategoria = TestaCategoria.GetByPk(tipodocFe.CodiceCategoria);

            if (objCategoria == null)
            {
                MsgError = (MsgError + strError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1307, tipoDocGestionale));
                if (bViewMessage)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                }
                return false;
            }

            // The company whose code is returned in dittaImprontaInf is the preferred associated
            // one, not one derived from the file content.
            ClsASImprontaInfAnagrafiDitte objClasseDitta = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato();
            if (objClasseDitta == null)
            {
                MsgError = (MsgError + strError + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Errore_1308));
                if (bViewMessage)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", MsgError, ClsStrutture.enumTipoErrore.DaWeb);
                }
                return false;
            }
            dittaImprontaInf = objClasseDitta.Codice;


            // The document object comes from the category code alone and is then filled from the
            // file.
            doc = ClsDocumento.GetDocumentoById(objCategoria.Codice.Value);
            // The stream is loaded from the original path, so a signed file is stored with its
            // envelope intact.
            doc.LoadStreamFromfile(fileXmlToInvioFE);

            doc.PathCompletoFile = fileXmlToInvioFE;
            doc.PathCompletoFileDowload = fileXmlToInvioFE;

            // Output values are reset so that fields ValorizzaAttributiFEdaFile does not find read
            // as empty or DateTime.MinValue, not as leftovers from the caller.
            dtData = DateTime.MinValue;
            strCodiceFiscale = "";
            strPartitaIva = "";
            strSerieNumero = "";
            strRagioneSociale = "";
            strError = "";

            if (bfirmato)
            {
                // Attributes are read from the extracted XML, because the signed envelope cannot
                // be parsed as an invoice; the extracted file is then deleted, so its path is no
                // longer valid for the caller.
                doc.ValorizzaAttributiFEdaFile("", xmlNoFirmaFileXmlToInvioFE, bValorizzaDatiFissiXml, ref dtData, ref strCodiceFiscale, ref strPartitaIva,
                    ref strSerieNumero, ref strRagioneSociale, ref CodiceFiscalePrestatore, ref strError);
                GestoreFiles.ClsGestoreFiles.DeleteFile(xmlNoFirmaFileXmlToInvioFE);
            }
            else
            {
                // Unsigned files are read from the download path, which at this point is the
                // original file.
                doc.ValorizzaAttributiFEdaFile("", doc.PathCompletoFileDowload, bValorizzaDatiFissiXml, ref dtData, ref strCodiceFiscale, ref strPartitaIva,
                    ref strSerieNumero, ref strRagioneSociale, ref CodiceFiscalePrestatore, ref strError);
            }




            // The name taken from the original path is used by default; the rename block below may
            // replace it.
            string nomeFileDaTalvetor = ClsGestoreFiles.GetNomeFilesFromPath(fileXmlToInvioFE);
            doc.SetNomeFile(nomeFileDaTalvetor);

            string valore = "";
            // se c'è il parametro rinomina... devo rinomiare il file...
            if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri._58, ClsFramework.CodiceDitta, ClsFramework.Login, out valore))
            {
                if (valore.Trim().ToLower() == "S".ToLower())
                {
                    // Renaming needs an underscore after the first character; a name with none, or
                    // starting with one, keeps its original name.
                    var posUnderscore = nomeFileDaTalvetor.IndexOf("_");
                    if (posUnderscore > 0 )
                    {
                        // Example: for "ABC_12.xml" posUnderscore is 3 and posPunto is 6, so a
                        // progressivo "77" gives "ABC_" + "77" + ".xml" = "ABC_77.xml".
                        var posPunto = nomeFileDaTalvetor.IndexOf(".", posUnderscore);
                        // Parameters are looked up for the company code resolved above; without a
                        // row the file keeps its name.
                        ClsFE_Parametri par = ClsFE_Parametri.GetByPk(dittaImprontaInf);
                        if (par != null)
                        {
                            string progressivo = "";
                            // The next send progressive number comes from the parameters object,
                            // and bRinominafileParametro is passed on unchanged; if this fails the
                            // import still succeeds with the original name and strError is not
                            // reported.
                            if (par.GestioneProgressivoInvio(dittaImprontaInf, par, ref progressivo, ref strError, bRinominafileParametro))
                            {
                                string filerinominato = nomeFileDaTalvetor.Substring(0,posUnderscore + 1) +progressivo + nomeFileDaTalvetor.Substring(posPunto);

                                // The renamed copy goes into the "App" folder under the
                                // application path, so the original file stays where it was.
                                string pathTempDitteDaImportare = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                                pathTempDitteDaImportare = System.IO.Path.Combine(pathTempDitteDaImportare, filerinominato);

                                // The document switches to the new name and paths only when the
                                // copy succeeds; on failure it keeps pointing at the original
                                // file.
                                if(GestoreFiles.ClsGestoreFiles.CopiaFile(fileXmlToInvioFE, pathTempDitteDaImportare, TipoImpersonator.BFTicket))
                                {
                                    doc.SetNomeFile(filerinominato);
                                    doc.NomeOrigineFile = filerinominato;
                                    doc.PathCompletoFile = pathTempDitteDaImportare;
                                    doc.PathCompletoFileDowload = pathTempDitteDaImportare;
                                }
                                
                            }
                        }
                    }
                }
            }

            // Set on every successful import, whether or not the file was renamed.
            doc.MantieniFileOriginale = true;
            // An embedded signature marks both the document and bfirmato as signed, even when the
            // file extension said plain XML.
            if (!string.IsNullOrEmpty(signature))
            {
                doc.IsFirmato = true;
                bfirmato = true;
            }
            return true;
        }

        /// <summary>
        /// Metodo che gestisce il progressivo di invio della ditta...
        /// </summary>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="par"></param>
        /// <param name="progressivo"></param>
        /// <param name="strErrore"></param>
        private bool GestioneProgressivoInvio(string dittaImprontaInf, ClsFE_Parametri par, ref string progressivo, ref string strErrore)
        {
            // Delegates to the four-argument GestioneProgressivoInvio of a new ClsFE_Parametri and
            // turns any exception into a false result with the exception message in strErrore.
            try
            {
                ClsFE_Parametri datiProgressivoInvio = new ClsFE_Parametri();
                return datiProgressivoInvio.GestioneProgressivoInvio(dittaImprontaInf, par, ref progressivo, ref strErrore);

            }
            catch (Exception ex)
            {
                strErrore = ex.Message;
                return false;
            }
        }
        #endregion
        #region statici
        /// <summary>
        /// Metodo che inserisce il record in consolle...
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Insert(ref string strError)
        {
            // Precondition: none of the values need to exist yet, since the id is computed here
            // and written back to this instance.
            const string NomeMetodo = "Insert";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                FE_Consolle objToInsert = ValorizzaRecord();
                // The new key is the current maximum plus one. Example: with 41 as the highest
                // stored ID_Record, the row is saved as 42.
                objToInsert.ID_Record = FE_Consolle.GetMaxCodice() + 1;
                // A return of -1 means the data layer did not save the row; any other value counts
                // as success.
                if (objToInsert.Insert() != -1)
                {
                    // The generated key is copied back so the caller, for example
                    // AggiornaConsolle, can read ID_Record right away.
                    ID_Record = objToInsert.ID_Record;
                    return true;
                }
                // Errors are appended with +=, so a caller's earlier text in strError is kept.
                strError += "Errore nel salvataggio dei dati della consolle. ";
                return false;
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Metodo che aggiorna il record in consolle...
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool Update(ref string strError)
        {
            const string NomeMetodo = "Update";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Writes every mapped property of this instance; fields left null in memory
                // overwrite stored values. The call counts as successful unless it throws.
                ValorizzaRecord().Update();
                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Metodo che ristitusce l'ultimo record in base alla chiave del documento...
        /// </summary>
        /// <param name="codiceCategoria"></param>
        /// <param name="ChiaveRecordCategoria"></param>
        /// <returns></returns> 
        public ClsFE_Consolle GetByPkDocumento(object CodiceCategoria, object ChiaveRecordCategoria)
        {
            const string NomeMetodo = "GetByPkDocumento";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            ClsFE_Consolle objreturn = null;
            try
            {
                // Limited to the current company ClsFramework.CodiceDitta; null is returned both
                // when no row matches and when the lookup throws.
                FE_Consolle objDb = FE_Consolle.GetByCodDoc(ClsFramework.CodiceDitta, CodiceCategoria, ChiaveRecordCategoria);
                if (objDb != null)
                {
                    objreturn = ValorizzaClasseByDB(objDb);
                }
                return objreturn;
            }
            catch (Exception)
            {
                return objreturn;
            }

        }
        /// <summary>
        /// Metodo che ristitusce l'ultimo record in base alla chiave del documento...
        /// </summary>
        /// <returns></returns>
        public ClsFE_Consolle GetByPk(object idRecord)
        {
            const string NomeMetodo = "GetByPkDocumento";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            ClsFE_Consolle objreturn = null;
            try
            {
                // Looks up by key only, with no company filter; null on miss or exception.
                FE_Consolle objDb = FE_Consolle.GetByPk(idRecord);
                if (objDb != null)
                {
                    objreturn = ValorizzaClasseByDB(objDb);
                }
                return objreturn;
            }
            catch (Exception)
            {
                return objreturn;
            }

        }


        /// <summary>
        /// Metodo che ristitusce i record esatti associati al nome del file...
        /// </summary>
        /// <param name="NomeFile"></param>
        /// <returns></returns>
        public static ClsFE_Consolle_Collection GetByNomeFile(string NomeFile, string codiceDitta)
        {
            const string NomeMetodo = "GetByNomeFile";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Never returns null: on no match or on an exception the caller gets an empty
            // collection.
            ClsFE_Consolle_Collection objReturn = new ClsFE_Consolle_Collection() as ClsFE_Consolle_Collection;
            try
            {
                FE_Consolle_Collection objDb = FE_Consolle.GetByNomeFile(NomeFile, codiceDitta);
                if (objDb != null)
                {
                    foreach (FE_Consolle obj in objDb)
                    {
                        objReturn.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objReturn;
            }
            catch (Exception)
            {
                return objReturn;
            }
        }
        
        /// <summary>
        /// Collects the distinct CodiceDittaImprontaInformatica values of rows the data layer
        /// reports as not in a final state, in order of first appearance; on an exception it
        /// returns whatever was gathered so far.
        /// </summary>
        public static List<string> GetByDittaInformaticaAttiva()
        {
            const string NomeMetodo = "GetByDittaInformaticaAttiva";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            
            ClsFE_Consolle_Collection objReturn = new ClsFE_Consolle_Collection() as ClsFE_Consolle_Collection;
            List<string> listReturn = new List<string>();
            try
            {
                FE_Consolle_Collection objDb = FE_Consolle.GetStatoNonFinale();
                if (objDb != null)
                {
                    foreach (FE_Consolle obj in objDb)
                    {
                        // Duplicates are skipped with a linear Contains check, so each company
                        // code appears once, including a single null entry if some rows have none.
                        if (!listReturn.Contains(obj.CodiceDittaImprontaInformatica))
                        {
                            listReturn.Add(obj.CodiceDittaImprontaInformatica);
                        }
                    }
                }
                return listReturn;
            }
            catch (Exception)
            {
                return listReturn;
            }
        }

        /// <summary>
        /// Metodo che ristitusce i record esatti associati al messaggio pec...
        /// </summary>
        /// <param name="U_MsgIdPe"></param>
        /// <returns></returns>
        public static ClsFE_Consolle_Collection GetByU_MsgIdPec(string U_MsgIdPe, string codiceDitta)
        {
            const string NomeMetodo = "GetByNomeFile";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            ClsFE_Consolle_Collection objReturn = new ClsFE_Consolle_Collection() as ClsFE_Consolle_Collection;
            try
            {
                // Exact match on the PEC message id within the given company; like GetByNomeFile
                // it returns an empty collection, not null, on miss or error.
                FE_Consolle_Collection objDb = FE_Consolle.GetByU_MsgIdPec(U_MsgIdPe, codiceDitta);
                if (objDb != null)
                {
                    foreach (FE_Consolle obj in objDb)
                    {
                        objReturn.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return objReturn;
            }
            catch (Exception)
            {
                return objReturn;
            }
        }
        /// <summary>
        /// Metodo che verifica se la fattura è modificabile... 
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns>
        public static bool IsFatturaElettronicaModificabile(int id_record, bool bForza, ref string strError)
        {
            // Runs the same checks as IsFatturaElettronicaCancellabile; the flag passed here only
            // picks the wording of the error messages.
            return IsModificabile(id_record, bForza, false, ref strError);
        }

        /// <summary>
        /// Metodo che verifica se la fattura è cancellabile... 
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns>
        public static bool IsFatturaElettronicaCancellabile(int id_record, bool bForza, ref string strError)
        {
            // bCancella true changes only the messages to the deletion wording; the rules applied
            // are the same as for modification.
            return IsModificabile(id_record, bForza, true, ref strError);
        }
        /// <summary>
        /// Metodo che verifica se la fattura è moidificabile... 
        /// </summary>
        /// <param name="codice"></param>
        /// <returns></returns>
        private static bool IsModificabile(int id_record, bool bForza, bool bCancella, ref string strError)
        {
            // The row is reloaded by id, so the checks use the stored state, not any unsaved
            // change on the caller's instance.
            ClsFE_Consolle objConsolle = new ClsFE_Consolle();
            objConsolle = objConsolle.GetByPk(id_record);
            if (objConsolle == null)
            {
                strError += "Record non trovato. ";
                return false;
            }

            // se il documento è stato inviato ad un provider allora non va cancellato...
            bool bInviatoAprovider = false;

            // Only a provider id above zero counts; null or 0 leaves the row treated as not sent.
            if (objConsolle.IdProvider.HasValue)
            {
                if (objConsolle.IdProvider.Value> 0 )
                {
                    bInviatoAprovider = true;
                }
            }

            // The DocEasy state is checked only when the row was not sent to a provider and the
            // state is non-empty; ClsFE_Stati.IsFECancellabileDocEasy decides whether that state
            // allows changes.
            if (objConsolle.StatoDocEasy != null && !bInviatoAprovider)
            {
                if (!string.IsNullOrEmpty(objConsolle.StatoDocEasy) && !ClsFE_Stati.IsFECancellabileDocEasy(objConsolle.StatoDocEasy))
                {
                    if (bCancella)
                    {
                        strError += "Non è possibile cancellare fatture che siano stato doceasy: '" + objConsolle.StatoDocEasy + "'";
                    }
                    else
                    {
                        strError += "Non è possibile modificare fatture che siano stato doceasy: '" + objConsolle.StatoDocEasy + "'";
                    }
                    return false;
                }
            }

            // A row with no state code skips this check entirely.
            if (objConsolle.StatoCodice != null)
            {
                ClsFE_Stati objstatiFE = ClsFE_Stati.GetByPk(objConsolle.StatoCodice);
                if (objstatiFE != null)
                {
                    // A state whose FeRigenerabile is false blocks the operation unless bForza is
                    // true; bForza does not override the DocEasy check above or the document
                    // checks below.
                    if (!objstatiFE.FeRigenerabile && !bForza)
                    {
                        if (bCancella)
                        {
                            strError += "Non è possibile cancellare id che non siano in stato diverso da archiviato o firmato, scartato da sdi , con notifica . ";
                        }
                        else
                        {
                            strError += "Non è possibile modificare la fattura in stato: '" + objstatiFE.codice + ". ";
                        }
                        return false;
                    }

                }
                else
                {
                    // A state code missing from the ClsFE_Stati table always fails, even with
                    // bForza.
                    strError += "Non è stato definito lo stato +'" + objConsolle.StatoCodice + " per le FE . ";
                    return false;
                }
            }

            // With both document keys set, the linked document's own blocking checks must also
            // pass; if the document cannot be found this step is skipped and the row passes.
            if (objConsolle.ChiaveRecordCategoria.HasValue && objConsolle.CodiceCategoria.HasValue)
            {
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(objConsolle.CodiceCategoria.Value, objConsolle.ChiaveRecordCategoria.Value);
                if (objDoc != null)
                {
                    int nRiga = -1;
                    //il controllo come parametro deve ricevere un oggetto clsArciDocumento...
                    if (! objDoc.ControlliBloccantiCancellazione(out nRiga, false, ref strError))
                    {
                        return false;
                    }
                }

            }




            return true;
        }
        /// <summary>
        /// Metodo che consente di annullare l'ultimo stato impostato in consolle.. 
        /// </summary>
        /// <param name="strError"></param>
        /// <returns></returns>
        public bool UndoStato(ref string strError)
        {
            // The saved row is checked for deletability first, with bForza false, before the
            // in-memory state decides what undo means.
            if (!ID_Record.HasValue)
            {
                strError += "Id Record non valorizzato.";
                return false;
            }


            if (!IsFatturaElettronicaCancellabile(ID_Record.Value, false, ref strError))
            {
                return false;
            }

            // Decided on the in-memory StatoCodice: a null state or anything other than "ARC" or
            // "FIR" means the last step is undone by deleting the whole row.
            bool bCanc = false;
            if (this.StatoCodice != null)
            {
                if (this.StatoCodice.Trim().ToUpper() != "ARC" && this.StatoCodice.Trim().ToUpper() != "FIR")
                {
                    bCanc = true;
                }
            }
            else
            {
                bCanc = true;
            }
            if(bCanc)
            { 
                // Ordinary deletion path: notifications are removed, the row is deleted and the
                // linked document is cancelled.
                return Delete(false, false, ref strError);
            }
            else if (this.StatoCodice.Trim().ToUpper() == "FIR")
            {
                // Local copies of the keys, taken before Update, name the document whose signed
                // file is removed afterwards.
                int? ChiaveRecordCategoria = this.ChiaveRecordCategoria;
                int? CodiceCategoria = this.CodiceCategoria;
                this.StatoCodice = "ARC";
                // The state goes back to "ARC" and is saved before the signed file is touched, so
                // a later failure leaves the row in "ARC".
                if (Update(ref strError))
                {
                    // A row without a linked document still counts as undone, with a warning
                    // appended.
                    if (!ChiaveRecordCategoria.HasValue || !CodiceCategoria.HasValue)
                    {
                        strError += " E' stato cambiato lo stato del  record della consolle attenzione non aveva nessun documento associato.";
                        return true;
                    }

                    ClsDocumento obj = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                    // If the document is not marked signed, only the state is reverted and true is
                    // returned with a warning.
                    if (!obj.IsFirmato)
                    {
                        strError += " Attenzione il file associato all'id consolle: " + this.ID_Record + " non  era firmato. Documento non modificato."; ;
                        return true;
                    }
                    else
                    {
                        // Removes the signed file from the document; failure returns false
                        // although the row has already been set to "ARC".
                        if (obj.DeleteFirmato())
                        {
                            return true;
                        }
                        else
                        {
                            strError += "Errore nella cancellazione del file  firmato. ";
                            return false;
                        }
                    }
                }
                else
                {
                    return false;
                }
                
            }
            else
            {
                // Reached only for state "ARC", which is the starting state and has no earlier
                // state to go back to.
                strError += "Errore nella cancellazione del file  firmato Stato non gestito per la cancellazione  ";
                return false;
            }

        }
        /// <summary>
        /// Metodo che consente di cancellare il contenuto della consolle con l'associazione ad un documento...     
        /// </summary>
        /// <returns></returns>
        public bool Delete(bool bforza, bool bRigenera, ref string strError)
        {
            const string NomeMetodo = "Delete";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Precondition: the instance must carry a saved id, normally loaded through
                // GetByPk or a collection query.
                if (!ID_Record.HasValue)
                {
                    strError += "Id Record non valorizzato.";
                    return false;
                }
                // Regeneration uses the modification check and plain deletion the cancellation
                // check; both run the same rules in IsModificabile.
                if (bRigenera)
                {
                    if (!IsFatturaElettronicaModificabile(ID_Record.Value, bforza, ref strError))
                    {
                        return false;
                    }
                }
                else
                {
                    if (!IsFatturaElettronicaCancellabile(ID_Record.Value, bforza, ref strError))
                    {
                        return false;
                    }
                }
                // Snapshot of the current values; the document keys are kept in locals because
                // they are needed after the row is gone.
                FE_Consolle objToDelete = ValorizzaRecord();
                int? ChiaveRecordCategoria = objToDelete.ChiaveRecordCategoria;
                int? CodiceCategoria = objToDelete.CodiceCategoria;
                try
                {
                    // Plain deletion removes every notification of the row one by one, while
                    // regeneration only marks them obsolete; if that marking fails, nothing is
                    // deleted.
                    if (!bRigenera)
                    {
                        var objNotifiche = FE_Consolle_Notifiche.GetByIdRecord(objToDelete.ID_Record.Value, true);
                        if (objNotifiche != null)
                        {
                            foreach (var item in objNotifiche)
                            {
                                item.Delete();
                            }
                        }
                    }
                    else
                    {
                        if(!ClsFE_Consolle_Notifiche.SetNotificheObsolete(objToDelete.ID_Record.Value, ref strError))
                        {
                            return false;
                        }
                    }
                    // The row itself is removed only after its notifications were handled; an
                    // exception anywhere in this block returns false with the exception message.
                    objToDelete.Delete();


                }
                catch (Exception ex)
                {
                    strError += "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                    return false;
                }
                // With no linked document the deletion is complete, and true is returned with an
                // informational note.
                if (!ChiaveRecordCategoria.HasValue || !CodiceCategoria.HasValue)
                {
                    strError += " E' stato cancellato il record della consolle che non aveva nessun documento associato.";
                    return true;
                }

                // In both modes the linked document is cancelled after the row is deleted; if
                // cancellation fails, false is returned while the row stays deleted.
                ClsDocumento doc = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                if (!doc.CancellaDocumento())
                {
                    strError += "Documento non cancellato.";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nella Cancellazione dei dati della consolle. Err: " + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Metodo che restituisco tutto il contenuto della consolle in base alla ditta corrente...
        /// </summary>
        /// <param name="ListIdConsolle"></param>
        /// <param name="dtElencoConsolle"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool GetAllCollectionConsolle(List<int> ListIdConsolle, ref DataTable dtElencoConsolle, ref string Errore)
        {
            const string NomeMetodo = "GetAllCollectionConsolle";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Returns a DataTable for the given ids within the current company; on error
                // Errore gets the full exception text.
                dtElencoConsolle = FE_Consolle.GetAllCollectionConsolle(ListIdConsolle, ClsFramework.CodiceDitta);

                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                return false;
            }

        }
        /// <summary>
        /// Metodo che restituisco tutto il contenuto della consolle in base alla ditta corrente...
        /// </summary>
        /// <returns></returns>
        public static ClsFE_Consolle_Collection GetAllCollection(int? top, List<ClsFiltroFatturaElettronica> filtriFeImpostati)
        {
            const string NomeMetodo = "GetAllCollection";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Applies the optional top limit and the given filters within the current company;
                // unlike the single-row lookups, this returns null on an exception.
                FE_Consolle_Collection objDb = FE_Consolle.GetAllCollection(top, ClsFramework.CodiceDitta, filtriFeImpostati);
                ClsFE_Consolle_Collection obj = new ClsFE_Consolle_Collection();
                if (objDb != null)
                    foreach (FE_Consolle objClasse in objDb)
                    {
                        obj.Add(ValorizzaClasseByDB(objClasse));
                    }
                return obj;
            }
            catch (Exception)
            {
                return null;
            }

        }
        /// <summary>
        /// Metodo che restituisco tutto il contenuto della consolle in base alla ditta corrente...
        /// </summary>
        /// <returns></returns>
        public static ClsFE_Consolle_Collection GetAllCollection(int? top)
        {
            const string NomeMetodo = "GetAllCollection";
            Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Same as the filtered overload without filters: current company, optional top
                // limit, null on an exception.
                FE_Consolle_Collection objDb = FE_Consolle.GetByCodiceDitta(ClsFramework.CodiceDitta, top);
                ClsFE_Consolle_Collection obj = new ClsFE_Consolle_Collection();
                if (objDb != null)
                    foreach (FE_Consolle objClasse in objDb)
                    {
                        obj.Add(ValorizzaClasseByDB(objClasse));
                    }
                return obj;
            }
            catch (Exception)
            {
                return null;
            }

        }
        /// <summary>
        /// Metodo che consente di effettauare l'aggiornamento della consolle...
        /// </summary>
        /// <param name="DittaBf"></param>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="tipodocFe"></param>
        /// <param name="docAgg"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public static bool AggiornaConsolle(string DittaBf, string dittaImprontaInf, ClsFE_TipoDocumento tipodocFe,
            ClsDocumento docAgg, ref int idConsolle, ref string error)
        {
            // Automatic archiving: not manual, with initial state "ARC".
            return AggiornaConsolle(DittaBf, dittaImprontaInf, tipodocFe, docAgg, false, "ARC", ref idConsolle, ref error);

        }
        /// <summary>
        /// Metodo che consente di effettauare l'aggiornamento della consolle...
        /// </summary>
        /// <param name="DittaBf"></param>
        /// <param name="dittaImprontaInf"></param>
        /// <param name="tipodocFe"></param>
        /// <param name="docAgg"></param>
        /// <param name="error"></param>
        /// <returns></returns>
        public static bool AggiornaConsolle(string DittaBf, string dittaImprontaInf, ClsFE_TipoDocumento tipodocFe,
            ClsDocumento docAgg, bool manuale, string Stato, ref int idConsolle, ref string error)
        {
            try
            {

                // IdDocumento and IdCategoria must already have values; .Value throws otherwise,
                // and the outer catch turns that into false.
                ClsFE_Consolle objConsolle = new ClsFE_Consolle
                {
                    ChiaveRecordCategoria = docAgg.IdDocumento.Value,
                    CodiceCategoria = docAgg.IdCategoria.Value,
                    CodiceDitta = DittaBf,
                    CodiceDittaImprontaInformatica = dittaImprontaInf,
                    DataGenerazioneXML = DateTime.Now,
                    StatoCodice = Stato
                };
                // The original file name is taken from the body field whose catalogue name is
                // "NomeFileOriginale"; if no such field exists the column stays null.
                ValoriCorpoDocumento objCorpoFe = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento c)
                { return c.CorpoCat.Nome.Equals("NomeFileOriginale"); });

                if (objCorpoFe != null)
                {
                    objConsolle.NomeFileOriginale = objCorpoFe.Valore;
                }

                // Each NumCampo setting of the document type names the body field that feeds one
                // column; null or 0 means not mapped. Example: NumCampoDocNum 5 copies the value
                // of body field 5 into DocNum.
                if (tipodocFe.NumCampoDocCliente != null && tipodocFe.NumCampoDocCliente > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocCliente; });
                    if (objValoreCorpo != null)
                    {
                        objConsolle.DocCliente = objValoreCorpo.Valore;
                    }

                }

                if (tipodocFe.NumCampoDocClienteRagioneSociale != null && tipodocFe.NumCampoDocClienteRagioneSociale > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocClienteRagioneSociale; });
                    if (objValoreCorpo != null)
                    {
                        objConsolle.DocClienteRagioneSociale = objValoreCorpo.Valore;
                    }

                }

                if (tipodocFe.NumCampoDocData != null && tipodocFe.NumCampoDocData > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocData; });
                    if (objValoreCorpo != null)
                    {
                        DateTime dtData = new DateTime();
                        // The date is parsed with the current culture; a value that does not parse
                        // leaves DocData null instead of failing the insert.
                        if (DateTime.TryParse(objValoreCorpo.Valore, out dtData))
                        {
                            objConsolle.DocData = dtData;
                        }
                    }

                }
                if (tipodocFe.NumCampoDocNum != null && tipodocFe.NumCampoDocNum > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocNum; });
                    if (objValoreCorpo != null)
                    {
                        objConsolle.DocNum = objValoreCorpo.Valore;
                    }

                }

                if (tipodocFe.NumCampoDocSerie != null && tipodocFe.NumCampoDocSerie > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocSerie; });
                    if (objValoreCorpo != null)
                    {
                        objConsolle.DocSerie = objValoreCorpo.Valore;
                    }

                }

                if (tipodocFe.NumCampoDocTipo != null && tipodocFe.NumCampoDocTipo > 0)
                {
                    ValoriCorpoDocumento objValoreCorpo = docAgg.ValoriCorpo.Find(delegate (ValoriCorpoDocumento
                                                                                    x) { return x.CorpoCat.NumCampo == tipodocFe.NumCampoDocTipo; });
                    if (objValoreCorpo != null)
                    {
                        objConsolle.DocTipo = objValoreCorpo.Valore;
                    }

                }

                // Manual archiving records who did it and marks the archive type "M".
                if (manuale)
                {
                    objConsolle.LoginModStatoManuale = ClsFramework.Login;
                    objConsolle.TipoArchiviazione = "M";
                }
                // Insert assigns the new key; its error text is already in error when the extra
                // message is appended below.
                if (objConsolle.Insert(ref error))
                {
                    idConsolle = objConsolle.ID_Record.Value;
                    return true;
                }
                else
                {
                    error += "Errore in inserimento dati in consolle";
                    return false;
                }

            }
            catch (Exception ex)
            {
                error += "Errore in inserimento dati in consolle. Err: " + ex.Message;
                return false;
            }


        }

        /// <summary>
        /// Metodo che consente di aggiornare lo stato di una fattura elettronica comunicato da sdi o andita informatica... 
        /// </summary>
        /// <returns></returns>
        public bool CambioStato(string StatoCodice, ref string Err)
        {
            // Two gates come first: the current user must be an administrator and the global
            // parameter must allow state changes; both set Err with =, replacing its previous
            // content.
            if (!ClsFramework.IsAmministratore)
            {
                Err = "Utente non abilitato, solo gli utenti BusinessFile con ruolo di amministratore possono fare questa operazione";
                return false;
            }
            if (!ClsParametri.getAbilitaModicheStatoFE())
            {
                Err = "Funzione non abilitata, il parametro BusinessFile che autorizza la modifica stato non è abilitato";
                return false;
            }

            // se il nome è firmato non può essere archiviato perchè è lo stato di partenza non l'ultimo ... allora annullo lo stato...
            if(StatoCodice == "ARC")
            {
                // Both document keys are required to check the signature; either one missing gives
                // the same "document not found" error.
                if(CodiceCategoria.HasValue)
                {
                    if(ChiaveRecordCategoria.HasValue)
                    {
                        ClsDocumento obj = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                        if(obj.IsFirmato)
                        {
                            Err = "Non è possibile modificare manualmente lo stato di archiviato.";
                            return false;
                        }    
                    }
                    else
                    {
                        Err = "Non è stato possibile trovare il documento.";
                        return false;
                    }
                }
                else
                {
                    Err = "Non è stato possibile trovare il documento.";
                    return false;
                }
            }
            // The reverse of the "ARC" rule: moving to "FIR" is allowed only when the linked
            // document is actually signed.
            if (StatoCodice == "FIR")
            {
                if (CodiceCategoria.HasValue)
                {
                    if (ChiaveRecordCategoria.HasValue)
                    {
                        ClsDocumento obj = ClsDocumento.GetDocumentoById(CodiceCategoria.Value, ChiaveRecordCategoria.Value);
                        if (!obj.IsFirmato)
                        {
                            Err = "Il documento non è firmato, non è possibile cambiare lo stato.";
                            return false;
                        }
                    }
                    else
                    {
                        Err = "Non è stato possibile trovare il documento.";
                        return false;
                    }
                }
                else
                {
                    Err = "Non è stato possibile trovare il documento.";
                    return false;
                }
            }






            // The target state must exist in ClsFE_Stati, since its PA and SDI codes are copied
            // onto this row.
            ClsFE_Stati codice = ClsFE_Stati.GetByPk(StatoCodice);
            this.StatoPA = codice.CodicePA;
            this.StatoSDI = codice.CodiceSdi;
            this.StatoCodice = StatoCodice;

            //=> arrivati allo stato firmato azzero date se sono precedenti nuova genrazione...
            if (this.StatoCodice == "FIR" || this.StatoCodice == "ARC")
            {
                this.U_MsgIdPec = "";
                this.DataInvioSdi = null;
                this.DataPresaInCaricoPA = null;
            }
            //=> arrivati allo stato inviata o annullata, azzero la data di presa in carico PA
            if (this.StatoCodice == "INV" || this.StatoCodice == "SCA" || this.StatoCodice == "AMC")
            {
                this.DataPresaInCaricoPA = null;
            }

            // Nothing is saved until this Update, which persists the state and the cleared fields;
            // its result is returned as is.
            return this.Update(ref Err);

        }

        /// <summary>
        /// Metodo che ristitusce i record della consolle della ditta in attesa di aggiornamento dello stato doceasy
        /// </summary>
        /// <returns></returns> 
        public static ClsFE_Consolle_Collection LeggiFattureConsolleAggiornareStato(string codiceDitta, bool isPubbAmm)
        {
            // An empty collection, never null, is returned on no match or on an exception.
            ClsFE_Consolle_Collection retVal = new ClsFE_Consolle_Collection() as ClsFE_Consolle_Collection;
            try
            {
                string[] statiSDI = new string[] { };
                // Se utente è pubblica ammnistrazione si include anche lo stato di Consegnato del destinatario
                FE_Consolle_Query objdbQ = new FE_Consolle_Query();
                // Example: with isPubbAmm false only rows in DocEasy state "InCarico" match; with
                // true, rows in "ConsegnatoSDI" match as well.
                statiSDI = new string[] { "InCarico" };
                if(isPubbAmm)
                {
                    statiSDI = new string[] { "InCarico", "ConsegnatoSDI" };
                }
                // Filters on the company given by the caller, not on ClsFramework.CodiceDitta.
                objdbQ.AddWhereUguale("CodiceDitta", codiceDitta);
                objdbQ.AddWhereIn("StatoDocEasy", statiSDI);
                FE_Consolle_Collection objDb = objdbQ.GetCollection();

                if (objDb != null)
                {
                    foreach (FE_Consolle obj in objDb)
                    {
                        retVal.Add(ValorizzaClasseByDB(obj));
                    }
                }
                return retVal;
            }
            catch (Exception)
            {
                return retVal;
            }
        }

        /// <summary>
        /// Metodo che ristitusce i record dei documenti ma solo quelli che sono stati inviati fi rv originali perchè in filevstore... 
        /// </summary>
        /// <returns></returns> 
        public static ClsFE_Consolle_Collection LeggiTutteFattureConsolleAggiornareStato(string codiceDitta)
        {
            ClsFE_Consolle_Collection retVal = new ClsFE_Consolle_Collection() as ClsFE_Consolle_Collection;
            try
            {
                // Single quotes are doubled before the company code is embedded in the SQL text;
                // example: A'B becomes A''B, and null becomes an empty string.
                string codiceDittaSql = (codiceDitta ?? string.Empty).Replace("'", "''");
                // First query: the distinct category table names used by this company's rows,
                // built as "[P_" + Descrizione + "]" from TestataProspettiva joined on the
                // category code.
                String strSQL = "Select Distinct '[P_' + Descrizione + ']' as NomeCategoria" +
                                " from FE_Consolle " +
                                " inner join TestataProspettiva on CodiceCategoria = Codice " +
                                " where CodiceDitta = '" + codiceDittaSql + "'";
                DataTable dbTable = TnetSql.ExecuteReader(strSQL);
                if (dbTable.Rows.Count > 0)
                {
                    foreach (DataRow nRow in dbTable.Rows)
                    {
                        string nomeCat = nRow["NomeCategoria"].ToString();
                        // For each category table it keeps the rows whose linked record has a
                        // non-empty "ID oggetto doceasy", joining ChiaveRecordCategoria to
                        // IdCampo.
                        strSQL = "Select A.ID_Record, A.NomeFileOriginale " +
                                " from FE_Consolle A " +
                                " inner join " + nomeCat + " B on A.ChiaveRecordCategoria = B.IdCampo " +
                                " where isnull(B.[ID oggetto doceasy], '') <> '' " +  
                                    " and A.CodiceDitta = '" + codiceDittaSql + "'";
                        // dbTable is reassigned here, but the outer foreach keeps enumerating the
                        // Rows collection it took from the first query's table.
                        dbTable = TnetSql.ExecuteReader(strSQL);
                        if (dbTable.Rows.Count > 0)
                        {
                            foreach(DataRow nr in dbTable.Rows)
                            {
                                using (ClsFE_Consolle obj = new ClsFE_Consolle())
                                {
                                    // Only ID_Record and NomeFileOriginale are filled; every other
                                    // property of these instances stays at its default.
                                    obj.ID_Record = Convert.ToInt32(nr["ID_Record"]);
                                    obj.NomeFileOriginale = Convert.ToString(nr["NomeFileOriginale"]);
                                    retVal.Add(obj);
                                }
                            }
                        }
                    }
                }

                
                return retVal;
            }
            catch (Exception)
            {
                return retVal;
            }
        }
        #endregion


    }
}
