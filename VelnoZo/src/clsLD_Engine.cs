/*
 * Links business records to documents already held in the document archive, and logs every outcome
 * to a deferred log. CD_Engine walks companies, then document types, then the rows that CD_Esegui
 * extracts, then the categories linked to each row. For each category it builds a search clause
 * from the field mapping and finds the latest-revision stored documents. Each match either gets
 * new save keys and an SDK deferred archiving call, or an association with an existing save. The
 * log is a field opened on the first call and committed at the end of each call; counters reach
 * the properties only on success.
 */
using GestoreFramework;
using GestoreMessaggi;
using IntegrazioneSdk;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Globalization;

using Utility;

namespace VelnoZo
{
    public class clsLD_Engine : Cls_Base
    {
        private const string NomeClasse = "clsLD_Engine";
        /// <summary>
        /// Key passed to TabellaEsistente on the SDK integration object before the save keys for
        /// each new archive are built.
        /// </summary>
        private const string CRC = "<SDK_CRC_KEY>";

        /// <summary>
        /// Decides what happens when the search returns more than one stored document. With true,
        /// warning W26 is logged and every match is processed; with false, E26 is logged and the
        /// category is skipped for that row.
        /// </summary>
        bool _AssMultipla;
        /// <summary>
        /// Processing-type tag written into every log entry this class creates. begin reads it only
        /// once, on the first CD_Engine call, so set it before that call.
        /// </summary>
        string _TipoElaborazione;
        /// <summary>
        /// Deferred log shared by CD_Engine, CD_Esegui and validate. It is created and opened
        /// lazily on the first CD_Engine call and reused afterwards; commit runs at the end of each
        /// call.
        /// </summary>
        clsGestione_Diff_Log oclsGestDiffLog;
        /// <summary>
        /// Sender handed to the error dialog raised from the catch block when not running in batch;
        /// because it is static, every instance shares it.
        /// </summary>
        public static object senderStatico;
        int _getDocElaborati;
        /// <summary>
        /// Number of business rows examined in the last CD_Engine run that returned true; a run
        /// that fails or returns early leaves the previous value as it was.
        /// </summary>
        public int getDocElaborati
        {
            get { return _getDocElaborati; }
            set { _getDocElaborati = value; }
        }
        int _getDocCollegati;
        /// <summary>
        /// Number of documents archived through the SDK in the last run that returned true;
        /// associations with existing saves are not counted here.
        /// </summary>
        public int getDocCollegati
        {
            get { return _getDocCollegati; }
            set { _getDocCollegati = value; }
        }

        public clsLD_Engine()
            :
            base()
        {
        }

        #region Get | Set 

        public bool assMultipla
        {
            get { return _AssMultipla; }
            set { _AssMultipla = value; }
        }

        public string tipoElaborazione
        {
            get { return _TipoElaborazione; }
            set { _TipoElaborazione = value; }
        }

        #endregion

        /// <summary>
        /// Returns true once every company has been walked. It returns false when validation fails,
        /// when the prima nota register lookup fails, or when any exception escapes the loops.
        /// Value1 and Value2 are forwarded as strings to the row extraction, together with the
        /// object's search field; bBatch suppresses the error dialog. Problems with single
        /// documents do not stop the run: they are logged, counted as errors, and the loop moves
        /// on.
        /// </summary>
        public bool CD_Engine(List<ClsDitte> lstDitte, ClsBusOggetti oOggetti, List<object> lstTipiDoc, object Value1, object Value2, bool bBatch)
        {
            string strNomeFunzione = "LD_engine";
            string chiamante = GetChiamante(NomeClasse, strNomeFunzione);

            DataTable dtDocBus = new DataTable();
            DataTable dtCommesse = null;
            DataTable dtCdc = null;
            ClsTabcauc oTipoDoc;
            ClsBus_CodificaInternaOggetti oCodOgg;
            ClsBusDitte oCfgDtt;

            // These counters accumulate across all companies, types and categories of one call, so
            // the I31 and I31A entries logged per category show running totals rather than
            // per-category figures.
            int cntDocElaborati = 0;
            int cntDocErrati = 0;
            int cntDocCollegati = 0;
            string strSQl = "";
            string strCampoOggetto = "";
            string strCampiCategoria = "";
            string strTipiCampi = "";
            string strErrore = "";

            // begin runs only while the field is still null, so later calls on the same instance
            // append to the log that is already open.
            if (oclsGestDiffLog == null)
            {
                oclsGestDiffLog = new clsGestione_Diff_Log();
                oclsGestDiffLog.begin(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
            }

            #region Scorro le ditte

            try
            {
                // Each company code is mapped to its business configuration. The configuration's
                // company and firm codes drive queries and log entries, while the raw oDtt.Codice
                // is used for the CodiceDitta filter and for loading documents.
                foreach (ClsDitte oDtt in lstDitte)
                {
                    oCfgDtt = ClsBusDitte.GetByDittaBed(oDtt.Codice);

                    // A company with no configuration is logged as E10 and skipped; it does not
                    // fail the run.
                    if (oCfgDtt == null)
                    {
                        oclsGestDiffLog.appendE("E10", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione, oDtt.Codice);
                        continue;
                    }
                    // A validation failure ends the whole call with false, even if earlier
                    // companies were already processed; the finally block still commits the log.
                    if (!validate(lstTipiDoc, oCfgDtt.DittaBusiness, oOggetti.AmmetteTipoDoc))
                        return false;
                    // For objects that do not take document types, an empty type list receives one
                    // item carrying only the object code, so the type loop runs once. The item is
                    // added to the caller's list, so later companies see a non-empty list and no
                    // further item is added.
                    if (!oOggetti.AmmetteTipoDoc & lstTipiDoc.Count == 0)
                    {
                        ClsBus_CodificaInternaOggetti oItem = new ClsBus_CodificaInternaOggetti();
                        oItem.CodOggetto = oOggetti.Codice;
                        lstTipiDoc.Add(oItem);
                    }

                    #region Scorro i tipi di documento

                    foreach (object Item in lstTipiDoc)
                    {
                        DataTable dtWork;
                        #region Estraggo i documenti

                        // The test is on the exact runtime type. Only a ClsTabcauc takes the first
                        // branch; anything else is cast to ClsBus_CodificaInternaOggetti, and any
                        // other type makes that cast throw, which ends in the catch block.
                        if (Item.GetType().Equals(typeof(ClsTabcauc)))
                        {
                            oTipoDoc = (ClsTabcauc)Item;
                            dtWork = CD_Esegui(oCfgDtt.DittaBusiness, oOggetti, oTipoDoc, Value1, Value2);
                        }
                        else
                        {
                            oCodOgg = (ClsBus_CodificaInternaOggetti)Item;
                            dtWork = CD_Esegui(oCfgDtt.DittaBusiness, oOggetti, oCodOgg, Value1, Value2);
                        }
                        // Null means either the business table is missing (already logged as E9A
                        // by CD_Esegui) or the item matched neither type; in both cases the type
                        // is skipped.
                        if (dtWork == null)
                            continue;
                        // Finding no business rows for this type is only a warning, W20.
                        if (dtWork.Rows.Count == 0)
                        {
                            oclsGestDiffLog.appendW("W20", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                            continue;
                        }
                        #endregion

                        #region Scorro i documenti: alla ricerca dei file archiviati
                        foreach (DataRow rw in dtWork.Rows)
                        {
                            // When the object defines a series field, that column of the row
                            // becomes the series used for the category lookup, the log details and
                            // the archiving step; otherwise the series stays empty.
                            string campoSerie = "N";
                            string serieDocBus = string.Empty;
                            if(oOggetti.CampoSerie != null && oOggetti.CampoSerie.ToString().Trim().Length>0)
                            {
                                campoSerie = oOggetti.CampoSerie.ToString();
                                serieDocBus = rw[campoSerie].ToString();
                            }
                            string tipoDoc = "";
                            // The document type is read from the row only when the object names a
                            // type column; otherwise an empty type is used for the category
                            // lookup.
                            if (oOggetti.CampoTipoDoc != null && oOggetti.CampoTipoDoc != "")
                            {
                                tipoDoc = rw[oOggetti.CampoTipoDoc].ToString();
                            }
                            List<int> lstIdCategorie = null;
                            // Returns the categories linked to this object, type and series for
                            // the configured company; the boolean tells whether a usable link was
                            // found. When it is false, the category list is still walked, but only
                            // to log one E21 per entry.
                            bool fixCatFilter = AccessoDB.LinkDiff.clsLD_Engine.get_LinkOggettiCategorie(oCfgDtt.AziendaBusiness,oOggetti.Codice, tipoDoc, serieDocBus, out lstIdCategorie);

                            // Counted once per business row, before any category work, so rows
                            // that fail in every category still count as processed.
                            cntDocElaborati++;

                            #region Scorro le categorie di riferimento
                            // Ciclo categorie di riferimento
                            foreach (int idCatFound in lstIdCategorie)
                            {

                                #region Estraggo le associazioni di riferimento
                                // Without a link, an id of -1 logs E21 with the firm, object code,
                                // save fields and quoted series ('*' when the series is empty);
                                // any other id logs a bare E21. Both cases count an error.
                                if (!fixCatFilter)
                                {
                                    if (idCatFound != -1)
                                    {
                                        oclsGestDiffLog.appendE("E21", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione);
                                    }
                                    else
                                    {
                                        // Tutte le categorie
                                        oclsGestDiffLog.appendE("E21", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, (new string[] { oCfgDtt.DittaBusiness, oOggetti.Codice, oOggetti.CampiSalvataggioDoc
                                                            ,  "'" + (serieDocBus == string.Empty ? "*" : serieDocBus).ToString() + "'" }));
                                    }
                                    cntDocErrati++;
                                    continue;
                                }
                                //Get fields from archive
                                else if (!AccessoDB.LinkDiff.clsLD_Engine.get_LinkCampiOggetto_CampiCategorie(oCfgDtt.AziendaBusiness, oOggetti.Codice, tipoDoc, serieDocBus, idCatFound, out strCampoOggetto, out strCampiCategoria, out strTipiCampi))
                                {
                                    // The category is linked, but its field mapping could not be
                                    // read. On success, the comma-separated object fields,
                                    // category fields and field types come back through the three
                                    // out strings used below.
                                    oclsGestDiffLog.appendE("E21", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione,
                                        (new string[] { oCfgDtt.DittaBusiness, oOggetti.Codice, "'" + (serieDocBus == string.Empty ? "" : serieDocBus).ToString() + "'" }));
                                    cntDocErrati++;
                                    continue;
                                }
                                #endregion

                                #region Estraggo i documenti di riferimento
                                string tabDoc = "";
                                string tipoDB = "";
                                string errDB = "";

                                // Estraggo i campi che mi servono per la query interrogazione/commit del doc BF                              
                                if (!AccessoDB.LinkDiff.clsLD_Engine.Get_TabellaDocBF(oCfgDtt.DittaBusiness, idCatFound, out tipoDB, out tabDoc, out errDB))
                                {
                                    /// Verifico l'errore
                                    if (errDB.Equals("23"))
                                    {
                                        // The document table for the category could not be
                                        // resolved: error code 23 is logged as E23 and every other
                                        // code as E24.
                                        oclsGestDiffLog.appendE("E23", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione);
                                    }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("E24", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione);
                                    }
                                    cntDocErrati++;
                                    continue;
                                }

                                // Estraggo i campi di File Neutro da estrarre
                                string[] arSource = strCampoOggetto.Split(',');
                                // Entry i of the source, target and type lists describes one
                                // field. Target and type must have at least as many entries as
                                // source, or the indexing below throws into the catch block.
                                string[] arTarget = strCampiCategoria.Split(',');
                                string[] arType = strTipiCampi.Split(',');

                                strSQl = ""; string strAnd = "";
                                string sKey = "";
                                string sRicerca = "";
                                string[] arValues;
                                // Log detail for this row, one slot per mapped field. It is filled
                                // only by the column loop below and is passed as arguments to most
                                // later error entries.
                                arValues = new string[strCampoOggetto.Split(',').Length];
                                DataTable dtSelect;
                                int index = 0;

                                // A column qualifies when its name occurs anywhere in the
                                // comma-separated field string, by a plain substring test. Each
                                // match fills the next slot and is appended to sRicerca with no
                                // separator between entries.
                                foreach (DataColumn dc in rw.Table.Columns)
                                {
                                    if(strCampoOggetto.IndexOf(dc.ColumnName) > -1)
                                    {
                                        arValues[index] = " :='" + rw[dc.ColumnName].ToString() + "'";
                                        sRicerca += dc.ColumnName + "= " + arValues[index];
                                        index++;
                                    }
                                }                                

                                // Compongo la stringa di ricerca            
                                for (int hCnt = 0; hCnt < arSource.Length; hCnt++)
                                {
                                    // Builds one equality per mapped field. N and V render the row
                                    // value as an invariant decimal, A as a quoted string with
                                    // single quotes doubled, and D as a yyyy-MM-dd literal.
                                    // Example: fields doc_num,doc_tipo mapped to Numero,Tipo with
                                    // types N,A and values 15 and B'C give " [Numero] = 15 AND
                                    // [Tipo] = 'B''C'".
                                    switch (arType[hCnt])
                                    {
                                        case "N":
                                            strSQl += strAnd + " [" + arTarget[hCnt] + "] = " + Convert.ToDecimal(rw[arSource[hCnt]]).ToString(CultureInfo.InvariantCulture);
                                            break;
                                        case "V":
                                            strSQl += strAnd + " [" + arTarget[hCnt] + "] = " + Convert.ToDecimal(rw[arSource[hCnt]]).ToString(CultureInfo.InvariantCulture);
                                            break;
                                        case "A":
                                            strSQl += strAnd + " [" + arTarget[hCnt] + "] = '" + rw[arSource[hCnt]].ToString().Replace("'", "''") + "'";
                                            break;
                                        case "D":
                                            // An empty date value is compared with the fixed
                                            // default date written below, so the date conversion
                                            // is never attempted on it.
                                            if (rw[arSource[hCnt]].ToString().Length != 0)
                                            {
                                                strSQl += strAnd + " [" + arTarget[hCnt] + "] = '" + Convert.ToDateTime(rw[arSource[hCnt]].ToString()).ToString("yyyy-MM-dd") + "'";
                                            }
                                            else
                                            {
                                                strSQl += strAnd + " [" + arTarget[hCnt] + "] = '1900-01-01'";
                                            }
                                            break;
                                        // An unknown type code logs a descriptive error and counts
                                        // an error. The continue applies to the field loop, so
                                        // only this field is left out of the clause and the search
                                        // still runs.
                                        default:
                                            sKey = "Tipologia campo business file: '" + arType[hCnt] + "' dichiarata per nome campo business file: '" + arTarget[hCnt] + "', della categoria: '" + idCatFound.ToString() + "' è fuori il range ('N', 'V', 'A', D')";
                                            oclsGestDiffLog.appendE(sKey, oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione);
                                            cntDocErrati++;
                                            continue;
                                    }
									
                                    // The separator becomes AND only once the clause has content,
                                    // so the first condition has no leading AND.
                                    if (strSQl.Trim().Length > 0)
                                    {
                                        strAnd = " AND ";
                                    }
                                }    

                                // Aggiungo la chiave di ricerca DITTA
                                strSQl += " AND CodiceDitta='" + oDtt.Codice.ToString().Replace("'", "''") + "'";

                                // Filtro per ricerca ultima revisione
                                strSQl += " AND [Ultima Revisione] = 'S'";
                                
                                // Query di ricerca
                                dtSelect = AccessoDB.LinkDiff.clsLD_Engine.Get_DocBF(tabDoc, strSQl);
                                // No latest-revision document matches: warning W25 is logged with
                                // the search text, an error is counted, and the category is
                                // skipped.
                                if (dtSelect.Rows.Count == 0)
                                {
                                    oclsGestDiffLog.appendW("W25", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, (new string[] { sRicerca }));
                                    cntDocErrati++;
                                    continue;
                                }
                                else if (dtSelect.Rows.Count > 1)
                                {
                                    // With several matches and assMultipla set, all of them are
                                    // processed after a W26 warning. Without it, E26 is logged and
                                    // the category is skipped without adding to the error count.
                                    if (assMultipla)
                                    {
                                        oclsGestDiffLog.appendW("W26", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, (new string[] { sRicerca }));
                                    }
                                    else
                                    {
                                        oclsGestDiffLog.appendE("E26", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, (new string[] { sRicerca }));
                                        continue;
                                    }
                                }

                                #endregion

                                #region Archivio i documenti di BF attraverso il cod documenti trovati
                                // For each matched stored document, the engine either archives a
                                // new save for this business row or records an association,
                                // depending on whether the document already holds a save for it.
                                foreach (DataRow dtrz_DocLostWK1 in dtSelect.Rows)
                                {

                                    // The idCampo column is converted to Int32, so values outside
                                    // that range throw; the value is held as long and cast back to
                                    // int for the loading and archiving calls.
                                    long vIdDocBF = Convert.ToInt32(dtrz_DocLostWK1["idCampo"]);
                                    // Loads the stored document for this category and the raw
                                    // company code; a null result gives a W25 warning and is
                                    // counted as an error.
                                    ClsDocumento oDocDB = ClsDocumento.GetDocumentoById(idCatFound, (int)vIdDocBF, oDtt.Codice, true, false);

                                    /// Verifico se il documento non è presente
                                    /// aggiungo l'errore nel log è proseguo nell'elaborazio
                                    /// del documento successivo
                                    if (oDocDB == null)
                                    {
                                        oclsGestDiffLog.appendW("W25", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione);
                                        cntDocErrati++;
                                        continue;
                                    }

                                    /// Verifico se il documento di business è stato precedentemente elaborato
                                    DataTable dt = oDocDB.BusSalvataggioDt;
                                    string strFilter = UtilityBF.get_ListFildsOggettiBus(oOggetti,
                                                            UtilityBF.TypeSep.ComaQuote,
                                                            UtilityBF.TypeOperat.Where, rw,
                                                            ClsFramework.AziendaBusiness,
                                                            "codditt");
                                    // The filter is built from the object's fields, this business
                                    // row, the business company and the codditt name, and is run
                                    // against the document's saves table. With no matching save,
                                    // the row goes through key creation and deferred archiving;
                                    // otherwise the else branch records an association.
                                    if (dt.Select(strFilter).Length == 0)
                                    {
                                        ClsBusSalvataggio oclsBusAssFile2 = new ClsBusSalvataggio();
                                        List<ClsInfoSalvataggio> listInfoSalvataggio = new List<ClsInfoSalvataggio>();
                                        DataTable dtClientiFornitori = null; //dati per creare chiave di salvataggio sul documento
                                        // Register and series default to '*'. Only the prima nota
                                        // branch replaces them, with the values found for the
                                        // entry, and both are sent to the archiving call.
                                        string strRegistro = "*";
                                        string strSerie = "*";

                                        string strTipoOgg = "";
                                        int vIdNumCF = 0; //codice numerico cliente-fornitori del documento
                                        ClsLeads oclsLeads = new ClsLeads();
                                        List<int> lstIdCF = new List<int>();
                                        IntegrazioneSdk.ClsIntegrazioneSdk oclsInt = new ClsIntegrazioneSdk();
                                        oclsInt.TabellaEsistente(CRC);
                                        /// Switch tra i diversi oggetti possibili: 
                                        /// al suo; interno utilizzo delle funzioni specifiche per
                                        /// la lettura dei dati
                                        switch (oOggetti.Codice)
                                        {
                                            #region Anagrafe clienti
                                            // Every branch below fills listInfoSalvataggio with
                                            // save keys for the object. Any failed step logs its
                                            // code with arValues, counts an error and continues
                                            // with the next matched stored document, which skips
                                            // archiving for it.
                                            case "ANAGRAFE_CLIENTI":

                                                strTipoOgg = rw["an_tipo"].ToString();
                                                // Resolves the lead id of the customer or supplier
                                                // from the an_conto account with destination 0. The
                                                // account column must hold an int, because it is
                                                // cast rather than converted.
                                                if (!oclsLeads.GetLeadsFromClieForn(rw["codditt"].ToString(), (int)rw["an_conto"], 0, ref vIdNumCF, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E39", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                lstIdCF.Add(vIdNumCF);
                                                // Here the key list starts from the empty list
                                                // created above, whereas the other branches first
                                                // take it from the save object.
                                                SytaVan.CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness, rw["codditt"].ToString(), (int)rw["an_conto"], lstIdCF, ref listInfoSalvataggio);
                                                break;
                                            #endregion
                                            #region Documenti di magazzino
                                            case "DOC_MAG":
                                                // Stock documents are identified by type, year,
                                                // series and number from the tm_ columns. Their
                                                // distinct articles, job orders and cost centres are
                                                // gathered first and passed to key creation together
                                                // with the lead.
                                                strTipoOgg = rw["tm_tipork"].ToString();
                                                ClsMovmag owkClsMovmag = new ClsMovmag();
                                                //Ricerco articoli
                                                if (!owkClsMovmag.DocMag_DistinctArticoli_movmag(rw["codditt"].ToString(), rw["tm_tipork"].ToString(), Convert.ToInt16(rw["tm_anno"]), rw["tm_serie"].ToString(), (int)rw["tm_numdoc"], out dtDocBus, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E35", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco commesse
                                                if (!owkClsMovmag.DocMag_DistinctCommesse_movmag(rw["codditt"].ToString(), rw["tm_tipork"].ToString(), Convert.ToInt16(rw["tm_anno"]), rw["tm_serie"].ToString(), (int)rw["tm_numdoc"], out dtCommesse, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco centri di costo
                                                if (!owkClsMovmag.DocMag_DistinctCentri_movmag(rw["codditt"].ToString(), rw["tm_tipork"].ToString(), Convert.ToInt16(rw["tm_anno"]), rw["tm_serie"].ToString(), (int)rw["tm_numdoc"], out dtCdc, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco cliente/fornitore     
                                                if (!oclsLeads.GetLeadsFromClieForn(rw["codditt"].ToString(), Convert.ToInt32(rw["tm_conto"]), Convert.ToInt32(rw["tm_coddest"]), ref vIdNumCF, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                listInfoSalvataggio = oclsBusAssFile2.ListaInfoSalvataggio;
                                                lstIdCF.Add(vIdNumCF);

                                                // An empty tm_datregef is replaced with the fixed
                                                // default date shown, so the cast to DateTime only
                                                // runs on a non-empty value.
                                                if (SytaVan.CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness, rw["codditt"].ToString(), rw["tm_tipork"].ToString(), Convert.ToInt16(rw["tm_anno"]), rw["tm_serie"].ToString(), (int)rw["tm_numdoc"], (int)rw["tm_conto"], lstIdCF, dtDocBus, dtCommesse, dtCdc, (int)rw["tm_numregef"], (rw["tm_datregef"].ToString().Length == 0 ? Convert.ToDateTime("01/01/1900") : (DateTime)rw["tm_datregef"]), false, false, false, false, false, ref listInfoSalvataggio))
                                                { }
                                                else
                                                {
                                                    oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio DOC MAG", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                #endregion
                                                break;
                                            #region Ordini
                                            case "ORDINI":
                                                // Orders follow the same steps as stock documents,
                                                // using the td_ columns with td_numOrd as the
                                                // number; this key call takes no registration number
                                                // or date.
                                                strTipoOgg = rw["td_tipork"].ToString();
                                                ClsMovord owkClsMovord = new ClsMovord();
                                                //Ricerco articoli
                                                if (!owkClsMovord.Ordini_DistinctArticoli(rw["codditt"].ToString(), rw["td_tipork"].ToString(), Convert.ToInt16(rw["td_anno"]), rw["td_serie"].ToString(), (int)rw["td_numOrd"], out dtDocBus, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E35", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco commesse
                                                if (!owkClsMovord.Ordini_DistinctCommesse(rw["codditt"].ToString(), rw["td_tipork"].ToString(), Convert.ToInt16(rw["td_anno"]), rw["td_serie"].ToString(), (int)rw["td_numOrd"], out dtCommesse, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco centri di costo
                                                if (!owkClsMovord.Ordini_DistinctCentri(rw["codditt"].ToString(), rw["td_tipork"].ToString(), Convert.ToInt16(rw["td_anno"]), rw["td_serie"].ToString(), (int)rw["td_numOrd"], out dtCdc, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                //ricerco cliente/fornitore     
                                                if (!oclsLeads.GetLeadsFromClieForn(rw["codditt"].ToString(), Convert.ToInt32(rw["td_conto"]), Convert.ToInt32(rw["td_coddest"]), ref vIdNumCF, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }

                                                listInfoSalvataggio = oclsBusAssFile2.ListaInfoSalvataggio;
                                                lstIdCF.Add(vIdNumCF);

                                                if (SytaVan.CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness, rw["codditt"].ToString(), rw["td_tipork"].ToString(), Convert.ToInt16(rw["td_anno"]), rw["td_serie"].ToString(), (int)rw["td_numOrd"], (int)rw["td_conto"], lstIdCF, false, false, false, false, false, dtDocBus, dtCommesse, dtCdc, ref listInfoSalvataggio))
                                                { }
                                                else
                                                {
                                                    oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio DOC MAG", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                #endregion
                                                break;
                                            #region Prima nota
                                            case "PRIMA_NOTA":
                                                DataTable dtTemp = null;
                                                // Prima nota entries are identified by registration
                                                // date and number; the register and series found for
                                                // the entry replace the '*' defaults.
                                                strTipoOgg = rw["pn_Causale"].ToString();
                                                DataTable dtWorkReg = new DataTable();
                                                ClsPrinot owkClsPrinot = new ClsPrinot();
                                                ClsTestmag owkTestmag = new ClsTestmag();
                                                // A failure here returns false for the whole call
                                                // instead of logging and skipping, so this run's
                                                // counters are not published; the finally block
                                                // still commits the log.
                                                if (!oclsInt.SDK_BAR_SerieRegistroPrimaNota(rw["codditt"].ToString(), (DateTime)rw["pn_datreg"], (int)rw["pn_numReg"], ref dtWorkReg, ref strErrore))
                                                {
                                                    return false;
                                                }
                                                // Writes the register and series found for the entry
                                                // into strRegistro and strSerie; a failure is logged
                                                // as E38.
                                                if (!SytaVan.CLEHHCRAR.PrimaNota_CercaInfoRegistro(dtWorkReg, ref strRegistro, ref strSerie, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E38", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }

                                                //ricerco codice cliente/fornitore in prima nota
                                                if (!owkClsPrinot.PrimaNota_GetClientiFornitori(rw["codditt"].ToString(), (DateTime)rw["pn_datreg"], (int)rw["pn_numReg"], ref dtClientiFornitori, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E37", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }

                                                //ricerco i dati del documento
                                                if (!owkTestmag.PrimaNota_GetDocumentiDiMagazzino(rw["codditt"].ToString(), (DateTime)rw["pn_datreg"], (int)rw["pn_numReg"], out dtTemp, out strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E37", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }

                                                //Ricerco lead derivanti da prima nota              
                                                if (!owkClsPrinot.GetLeadsPrimaNota(rw["codditt"].ToString(), (DateTime)rw["pn_datreg"], (int)rw["pn_numreg"], out lstIdCF, ref strErrore))
                                                {
                                                    oclsGestDiffLog.appendE("E36", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                listInfoSalvataggio = oclsBusAssFile2.ListaInfoSalvataggio;
                                                if (SytaVan.CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(ClsFramework.AziendaBusiness, rw["codditt"].ToString(), (int)rw["pn_numreg"], (DateTime)rw["pn_datreg"], false, false, dtClientiFornitori, lstIdCF, dtTemp, ref listInfoSalvataggio))
                                                { }
                                                else
                                                {
                                                    oclsGestDiffLog.appendE("Errore creazione chiave di di salvataggio PRINOT", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                break;
                                            #endregion
                                            default:
                                                #region GENERIC
                                                // Any other object code is handled generically: the
                                                // object type comes from the current type item,
                                                // either its causal code or its internal type.
                                                strTipoOgg = Item is ClsTabcauc ? ((ClsTabcauc)Item).tb_Codcauc : ((ClsBus_CodificaInternaOggetti)Item).TipologiaOggetto;
                                                clsGeneric oclsGenerico = new clsGeneric();
                                                List<String> lstCampoChiave = null;

                                                if (!oclsGenerico.getListFileds(oOggetti.TabellaGestionale, oCfgDtt.AziendaBusiness, out lstCampoChiave))
                                                {
                                                    oclsGestDiffLog.appendE("Errore lettura dettglio generico", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                    cntDocErrati++;
                                                    continue;
                                                }
                                                else
                                                {
                                                    if (lstCampoChiave == null || lstCampoChiave.Count == 0)
                                                    {
                                                        //Se la chiave non e definita considera tutti i campi business
                                                        lstCampoChiave = oOggetti.CampiSalvataggioDoc.Split(',').ToList();
                                                    }

                                                    Dictionary<string, string> dictFilterValue = new Dictionary<string, string>();

                                                    foreach (string strNomeCampo in lstCampoChiave)
                                                    {
                                                        // Each key field becomes a filter entry holding the
                                                        // row's text value. A field listed twice makes
                                                        // Dictionary.Add throw, and so does a name missing
                                                        // from the row; either ends the call in the catch
                                                        // block.
                                                        dictFilterValue.Add(strNomeCampo, rw[strNomeCampo].ToString());
                                                    }
                                                    listInfoSalvataggio = oclsBusAssFile2.ListaInfoSalvataggio;
                                                    // Key creation for the generic case receives the
                                                    // business table name and the field-value pairs.
                                                    if (!SytaVan.CLEHHCRAR.generic_CreazioneChiaviSalvataggio(oOggetti.TabellaGestionale, dictFilterValue, ref listInfoSalvataggio))
                                                    {
                                                        oclsGestDiffLog.appendE("Errore creazione chiave salvataggio generico", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                        cntDocErrati++;
                                                        continue;
                                                    }
                                                }
                                                #endregion
                                                break;
                                        }
                                        #region ARCHIVIAZIONE DIFFERITA

                                        // The save object is filled with the keys, user, company,
                                        // firm, object code and type, register and Link origin
                                        // before the SDK call.
                                        bool bret = false;
                                        oclsBusAssFile2.ListaInfoSalvataggio = listInfoSalvataggio;
                                        oclsBusAssFile2.UtenteBUS = ClsFramework.UtenteBusiness;
                                        oclsBusAssFile2.AziendaBus = oCfgDtt.AziendaBusiness;
                                        oclsBusAssFile2.DittaBUS = oCfgDtt.DittaBusiness;
                                        oclsBusAssFile2.CodiceOggetto = oOggetti.Codice;
                                        oclsBusAssFile2.TipoOggetto = strTipoOgg;
                                        oclsBusAssFile2.Registro = strRegistro;
                                        oclsBusAssFile2.Provenienza = enumTipoProvenienza.Link;

                                        // A row series that is non-empty and differs from strSerie
                                        // is tried first, with strSerie as a fallback. Example:
                                        // row series B with default '*' tries B, then '*' on
                                        // failure. An empty row series, or one equal to strSerie,
                                        // gets a single attempt with strSerie.
                                        if (serieDocBus != strSerie && !string.IsNullOrEmpty(serieDocBus))
                                        {
                                            oclsBusAssFile2.Serie = serieDocBus;
                                            bret = oclsInt.SDKArchiviazioneDifferita(oclsBusAssFile2, idCatFound, (int)vIdDocBF, true, out strErrore);
                                            if (!bret)
                                            {
                                                // Ultimo tentativo alla serie settaggi poco prima di uscire con errore.
                                                oclsBusAssFile2.Serie = strSerie;
                                                bret = oclsInt.SDKArchiviazioneDifferita(oclsBusAssFile2, idCatFound, (int)vIdDocBF, true, out strErrore);
                                            }
                                        }
                                        else
                                        {
                                            oclsBusAssFile2.Serie = strSerie;
                                            bret = oclsInt.SDKArchiviazioneDifferita(oclsBusAssFile2, idCatFound, (int)vIdDocBF, true, out strErrore);
                                        }

                                        // The SDK's own error text is logged when present;
                                        // otherwise E27A is logged for prima nota and E27 for
                                        // other objects. Only a successful call counts as linked.
                                        if (!bret)
                                        {
                                            if(strErrore.Length >0)
                                            {
                                                oclsGestDiffLog.appendE(strErrore, oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                            }
                                            else if (oOggetti.Codice == "PRIMA_NOTA")
                                            {
                                                oclsGestDiffLog.appendE("E27A", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                            }
                                            else
                                            {
                                                oclsGestDiffLog.appendE("E27", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                            }
                                            cntDocErrati++;
                                        }
                                        else
                                        {
                                            cntDocCollegati++;
                                        }
                                        #endregion
                                    }
                                    else
                                    {
                                        #region ASSOCIAZIONE ARCHIVIAZIONE per file attraverso file neutro di riferimento

                                        // Three renderings of the object's key fields for this row
                                        // feed the association, built with the NoSign, Where and
                                        // BlackList operators respectively; only the Where key is
                                        // built without the codditt argument.
                                        string sChiaveNull = UtilityBF.get_ListFildsOggettiBus(oOggetti,
                                                                    UtilityBF.TypeSep.ComaQuote,
                                                                    UtilityBF.TypeOperat.NoSign,
                                                                    rw,
                                                                    ClsFramework.AziendaBusiness,
                                                                    "codditt");

                                        string sChiaveRicerca = UtilityBF.get_ListFildsOggettiBus(oOggetti,
                                                                    UtilityBF.TypeSep.ComaQuote,
                                                                    UtilityBF.TypeOperat.Where,
                                                                    rw,
                                                                    ClsFramework.AziendaBusiness);

                                        string sGroupBy = UtilityBF.get_ListFildsOggettiBus(oOggetti,
                                                                    UtilityBF.TypeSep.OnlyComa,
                                                                    UtilityBF.TypeOperat.BlackList,
                                                                    rw,
                                                                    ClsFramework.AziendaBusiness,
                                                                    "codditt");

                                        // Records the association of this business row with the
                                        // stored document and returns a status code, which is
                                        // handled below.
                                        int iRetAssociation = AccessoDB.LinkDiff.clsLD_Engine.set_NAssocSuArchivioBF(sChiaveRicerca, sChiaveNull, sGroupBy, oOggetti.Codice.ToString(),
                                            idCatFound, vIdDocBF, dtrz_DocLostWK1, ClsFramework.AziendaBusiness);
                                        // Status 2 is accepted with no log entry and no count.
                                        // Status 1 or 3 logs E28 and status 4 logs E29, each
                                        // counted as an error.
                                        switch (iRetAssociation)
                                        {
                                            case 2:
                                                break;
                                            case 1:
                                            case 3:

                                                cntDocErrati++;

                                                oclsGestDiffLog.appendE("E28", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);

                                                break;
                                            case 4:
                                                oclsGestDiffLog.appendE("E29", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);

                                                cntDocErrati++;

                                                break;
                                            default:
                                                oclsGestDiffLog.appendE("E30", oCfgDtt.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, arValues);
                                                cntDocErrati++;
                                                // Any other status logs E30 and throws; the catch
                                                // block turns this into a false return for the whole
                                                // call.
                                                throw new Exception("Risultato numero associazione file archiviato non gestito1 n° " + iRetAssociation);
                                        }
                                        #endregion
                                    }
                                }
                                // Logged after each category with the current totals of linked and
                                // failed documents for the whole call, under the framework's firm
                                // rather than the configured one.
                                oclsGestDiffLog.appendI("I31", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, cntDocCollegati.ToString());
                                oclsGestDiffLog.appendI("I31A", ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, idCatFound, tipoElaborazione, cntDocErrati.ToString());
                                #endregion
                            }
                            #endregion
                        }
                        #endregion
                    }
                    #endregion
                }
                #endregion

                // Published only here, on full success.
                _getDocCollegati = cntDocCollegati;
                _getDocElaborati = cntDocElaborati;
                return true;
            }
            catch (Exception e)
            {

                // Any exception, including cast and index errors from the row loops, is logged
                // with its message; the dialog is shown only outside batch mode.
                oclsGestDiffLog.appendE(e.Message, ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness , 0, tipoElaborazione, String.Empty );
                if (!bBatch)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.DIALOGO);
                }         
                return false;
            }
            finally
            {
                // Commit runs on every exit, including the early false returns, so the entries
                // appended in this call are committed even on failure.
                oclsGestDiffLog.commit(ClsFramework.DittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
            }
        }

        /// <summary>
        /// Extracts the business rows for one document type. It first checks that the object's
        /// business table exists, then queries it with the type code, the search field, the two
        /// values as strings and the AmmetteTipoDoc flag. Value1 and Value2 must not be null,
        /// because ToString is called on them.
        /// </summary>
        private DataTable CD_Esegui(string strDittaBusiness, ClsBusOggetti oggettiBus, object oTipiDoc, object Value1, object Value2)
        {
            DataTable dtWorkReturn = null;

            /// Verifico se la tabella di riferimento è presente, se non è presente
            /// restituisco NOTHING e scrivo nel log il messaggio di errore
            if (!DB.DB_InfoBus.ChekTable(oggettiBus.TabellaGestionale))
            {
                // A missing business table is logged as E9A and returns null, which the caller
                // treats as a signal to skip this type.
                oclsGestDiffLog.appendE("E9A",
                    strDittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                return null;
            }

            /// verifico il tipo di passaggio di parametri,
            /// il codice e il tipo della categoria                
            if ((object)oTipiDoc.GetType() == (object)typeof(ClsTabcauc))           
            {
                // A causal item supplies its tb_Codcauc as the type code.
                ClsTabcauc oTipoDoc = (ClsTabcauc)oTipiDoc;
                dtWorkReturn = AccessoDB.LinkDiff.clsLD_Engine.get_DocBusiness(strDittaBusiness, oggettiBus.TabellaGestionale, oggettiBus.CampoTipoDoc, oTipoDoc.tb_Codcauc.ToString(), oggettiBus.CampoRicerca, Value1.ToString(), Value2.ToString(), oggettiBus.AmmetteTipoDoc, ClsFramework.AziendaBusiness);
            }
            // An internal object code item supplies its TipologiaOggetto instead; a type that
            // matches neither test leaves the result null.
            if ((object)oTipiDoc.GetType() == (object)typeof(ClsBus_CodificaInternaOggetti))
            {
                ClsBus_CodificaInternaOggetti oCodOgg = (ClsBus_CodificaInternaOggetti)oTipiDoc;
                dtWorkReturn = AccessoDB.LinkDiff.clsLD_Engine.get_DocBusiness(strDittaBusiness, oggettiBus.TabellaGestionale, oggettiBus.CampoTipoDoc, oCodOgg.TipologiaOggetto, oggettiBus.CampoRicerca, Value1.ToString(), Value2.ToString(), oggettiBus.AmmetteTipoDoc, ClsFramework.AziendaBusiness);
            }
            return dtWorkReturn;
        }      

        /// <summary>
        /// Rejects only the case where the object requires document types but the list is empty,
        /// logging E15.
        /// </summary>
        private bool validate(List<object> lstObjBus, string strDittaBusiness, bool bAmmetteTipoDoc)
        {

            string strNomeFunzione = "validate";
            string chiamante = GetChiamante(NomeClasse, strNomeFunzione);
          
            
            if ((lstObjBus.Count == 0 & bAmmetteTipoDoc))
            {                
                oclsGestDiffLog.appendE("E15", 
                    strDittaBusiness, ClsFramework.UtenteBusiness, 0, tipoElaborazione);
                return false;
            }

            return true;
        }

     

    }
}
