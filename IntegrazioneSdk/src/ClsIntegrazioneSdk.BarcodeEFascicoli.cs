/*
 * Exposes SDK entry points over the document and ERP framework; most methods create one helper
 * object, pass their keys straight through and return its bool, with error text coming back
 * through a ref or out string. The barcode section works in two steps.
 * SDK_GetCategoriaBarcodePersonalizzati finds the single category and mapping that a barcode
 * matches. SDK_ArchiviaDocumentoInCategoriaDaBarcode then cuts the barcode into field values and
 * saves a file as a new document of that category. Checkout sets a lock on a document and records
 * the extracting user, and checkin only works for that same login, so checkout must come first.
 * The static members read or set process-wide framework and message-manager state, so every
 * instance sees the same values.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utility;
using GestoreFramework;
using System.Data;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Picks the data source with IsFatturaDifferita: when it is true ClsMovmag answers,
        /// otherwise ClsTestmag does. Both get the same key of ditta, document type, year, series
        /// and number, and the chosen helper's bool is returned as is.
        /// </summary>
        public bool SDK_BAR_DocMag_DistinctCommesse(bool IsFatturaDifferita, string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCommesse, ref string msgErrore)
        {
            // The callee's out arguments replace both of these values, so the caller always gets
            // the table and message produced by the helper that ran.
            dtCommesse = new DataTable();
            msgErrore = string.Empty;

            // This is the only branch point; a maintainer adding a new source must give it the
            // same signature so that both paths fill dtCommesse the same way.
            if (IsFatturaDifferita)
            {
                ClsMovmag objMovMag = new ClsMovmag();
                return objMovMag.DocMag_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out msgErrore);
            }
            else
            {
                ClsTestmag objTestMag = new ClsTestmag();
                return objTestMag.DocMag_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out msgErrore);
            }

        }

        /// <summary>
        /// Same split as the commesse method above, but it returns distinct cost-centre rows:
        /// ClsMovmag when IsFatturaDifferita is true, ClsTestmag otherwise.
        /// </summary>
        public bool SDK_BAR_DocMag_DistinctCentri(bool IsFatturaDifferita, string codditt, string tipork, int anno, string serie, int numero, out DataTable dtCentri, ref string msgErrore)
        {
            dtCentri = new DataTable();
            msgErrore = string.Empty;

            // The flag alone decides the helper; the keys passed on are identical in both
            // branches.
            if (IsFatturaDifferita)
            {
                ClsMovmag objMovMag = new ClsMovmag();
                return objMovMag.DocMag_DistinctCentri(codditt, tipork, anno, serie, numero, out dtCentri, out msgErrore);
            }
            else
            {
                ClsTestmag objTestMag = new ClsTestmag();
                return objTestMag.DocMag_DistinctCentri(codditt, tipork, anno, serie, numero, out dtCentri, out msgErrore);
            }

        }

        /// <summary>
        /// Looks up the account of an order through ClsTestord; the account number comes back in
        /// conto, and msgErrore is passed by ref so the helper may append to or keep the caller's
        /// text.
        /// </summary>
        public bool SDK_BAR_Ordini_ClienteFornitore(string codditt, string tipork, int anno, string serie, int numero, out int conto, ref string msgErrore)
        {
            ClsTestord objTestOrd = new ClsTestord();
            return objTestOrd.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out conto, ref msgErrore);
        }

        /// <summary>
        /// A contract is identified only by ditta and number, with no type, year or series; the
        /// helper returns both the account and the commessa code.
        /// </summary>
        public bool SDK_BAR_CS_Contratti_ClienteFornitore_Commessa(string codditt, int numero, out int conto, out int commessa, ref string msgErrore)
        {
            ClsTestord objTestOrd = new ClsTestord();
            return objTestOrd.CS_Contratti_ClienteFornitoreCommessa(codditt, numero, out conto, out commessa, ref msgErrore);
        }

        /// <summary>
        /// Returns the destination code of the order identified by the usual five-part key.
        /// </summary>
        public bool SDK_BAR_Ordini_Destinazione(string codditt, string tipork, int anno, string serie, int numero, out int codDest, ref string msgErrore)
        {
            ClsTestord objTestOrd = new ClsTestord();
            return objTestOrd.Ordini_Destinazione(codditt, tipork, anno, serie, numero, out codDest, ref msgErrore);
        }

        /// <summary>
        /// dtArticoli is declared ref but handed to the helper as an out argument, so the helper
        /// must assign a new table; any table the caller passed in is replaced, never filled in
        /// place.
        /// </summary>
        public bool SDK_BAR_Ordini_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovord objMovOrd = new ClsMovord();
            return objMovOrd.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out msgErrore);
        }

        /// <summary>
        /// Unlike the order variant, the table and message go through as ref, so the helper
        /// receives the caller's existing table and may add to it or replace it.
        /// </summary>
        public bool SDK_BAR_CS_Contratti_DistinctArticoli(string codditt, int numero, ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovord objMovOrd = new ClsMovord();
            return objMovOrd.CS_Contratti_DistinctArticoliDistinctArticoli(codditt, numero, ref dtArticoli, ref msgErrore);
        }

        /// <summary>
        /// As with the articles method, the ref table is passed as out, so the caller's table
        /// reference is replaced by the helper's result.
        /// </summary>
        public bool SDK_BAR_Ordini_DistinctCommesse(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dtCommesse, ref string msgErrore)
        {
            ClsMovord objMovOrd = new ClsMovord();
            return objMovOrd.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out dtCommesse, out msgErrore);
        }

        /// <summary>
        /// Same ref-to-out handover for cost centres; msgErrore is also passed as out and is
        /// therefore overwritten.
        /// </summary>
        public bool SDK_BAR_Ordini_DistinctCentri(string codditt, string tipork, int anno, string serie, int numero, ref DataTable dtCentri, ref string msgErrore)
        {
            ClsMovord objMovOrd = new ClsMovord();
            return objMovOrd.Ordini_DistinctCentri(codditt, tipork, anno, serie, numero, out dtCentri, out msgErrore);
        }

        /// <summary>
        /// Accounting entries are keyed by ditta, registration date and registration number; the
        /// customer/supplier table goes through as ref.
        /// </summary>
        public bool SDK_BAR_PrimaNota_GetClientiFornitori(string codditt, DateTime dataReg, int numReg, ref DataTable dtClientiFornitori, ref string msgErrore)
        {
            ClsPrinot objPrinot = new ClsPrinot();
            return objPrinot.PrimaNota_GetClientiFornitori(codditt, dataReg, numReg, ref dtClientiFornitori, ref msgErrore);
        }

        /// <summary>
        /// Ritorna le serie per codice ditta, data e numero registrazione
        /// </summary>
        public bool SDK_BAR_SerieRegistroPrimaNota(string codditt, DateTime dataReg, int numReg, ref DataTable dtPrimaNota, ref string msgErrore)
        {
            // Same key as the customer lookup; returns the series rows for that registration.
            ClsPrinot objPrinot = new ClsPrinot();
            return objPrinot.SerieRegistroPrimaNota(codditt, dataReg, numReg, ref dtPrimaNota, ref msgErrore);
        }

        /// <summary>
        /// Both the table and the message are out here, so the caller gets fresh values even though
        /// the header helper ClsTestmag does the work.
        /// </summary>
        public bool SDK_BAR_PrimaNota_GetDocumentiDiMagazzino(string codditt, DateTime dataReg, int numReg, out DataTable dtDocMag, out string msgErrore)
        {
            ClsTestmag objTestmag = new ClsTestmag();
            return objTestmag.PrimaNota_GetDocumentiDiMagazzino(codditt, dataReg, numReg, out dtDocMag, out msgErrore);
        }

        /// <summary>
        /// Resolves a lead from an account and destination pair; codLeads is ref, so when the
        /// helper does not assign it the caller's value stays.
        /// </summary>
        public bool SDK_GetLeadsFromClieForn(string codditt, int contoCliForn, int codDest, ref int codLeads, ref string msgErrore)
        {
            ClsLeads objLeads = new ClsLeads();
            return objLeads.GetLeadsFromClieForn(codditt, contoCliForn, codDest, ref codLeads, ref msgErrore);
        }

        /// <summary>
        /// The reverse of the lead-from-account lookup: from a lead code to the linked customer or
        /// supplier account, returned through the ref codCliForn.
        /// </summary>
        public bool SDK_GetClienteAssociatoALead(string codditt, int codiceLead, ref int codCliForn, ref string msgErrore)
        {
            ClsLeads objLead = new ClsLeads();
            return objLead.GetClienteAssociatoALead(codditt, codiceLead, ref codCliForn, ref msgErrore);
        }

        /// <summary>
        /// The leads of one accounting entry come back as an out list of lead codes built by
        /// ClsPrinot.
        /// </summary>
        public bool SDK_BAR_PrimaNota_GetLeads(string codditt, DateTime dataReg, int numReg, out List<int> ltLeads, ref string msgErrore)
        {
            ClsPrinot objPrinot = new ClsPrinot();
            return objPrinot.GetLeadsPrimaNota(codditt, dataReg, numReg, out ltLeads, ref msgErrore);
        }

        /// <summary>
        /// Maps a carrier code to its supplier account through ClsTabvett.
        /// </summary>
        public bool SDK_BAR_Vettori_GetFornitore(string codditt, int codVettore, out int conto, ref string msgErrore)
        {
            ClsTabvett objTabvett = new ClsTabvett();
            return objTabvett.Vettori_Fornitore(codditt, codVettore, out conto, ref msgErrore);
        }

        /// <summary>
        /// CRM offers add a version to the five-part document key, so the same offer number can
        /// give different leads per version.
        /// </summary>
        public bool SDK_BAR_CRM_Offerte_Lead(string codditt, string tipork, int anno, string serie, int numero, int versione, out int lead, ref string msgErrore)
        {
            ClsTestOff objtest = new ClsTestOff();
            return objtest.CRM_Offerte_Lead(codditt, tipork, anno, serie, numero, versione, out lead, ref msgErrore);
        }

        /// <summary>
        /// Articles of a CRM offer version; as in the order variant, the ref table is passed on as
        /// out and so replaced.
        /// </summary>
        public bool SDK_BAR_CRM_Offerte_DistinctArticoli(string codditt, string tipork, int anno, string serie, int numero, int versione, ref DataTable dtArticoli, ref string msgErrore)
        {
            ClsMovoff objMovord = new ClsMovoff();
            return objMovord.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero, versione, out dtArticoli, out msgErrore);
        }

        /// <summary>
        /// Returns the lead linked to an opportunity, identified by ditta and opportunity number
        /// only.
        /// </summary>
        public bool SDK_BAR_CRM_Opportunita_Lead(string codditt, int opportunita, out int lead, ref string msgErrore)
        {
            ClsOpportun objOpportun = new ClsOpportun();
            return objOpportun.Opportunita_Lead(codditt, opportunita, out lead, ref msgErrore);
        }

        /// <summary>
        /// Returns the article code of an opportunity as a string through out.
        /// </summary>
        public bool SDK_BAR_CRM_Opportunita_Articolo(string codditt, int opportunita, out string codArt, ref string msgErrore)
        {
            ClsOpportun objOpportun = new ClsOpportun();
            return objOpportun.Opportunita_Articolo(codditt, opportunita, out codArt, ref msgErrore);
        }

        /// <summary>
        /// Returns the lead linked to a CRM activity.
        /// </summary>
        public bool SDK_BAR_CRM_Attivita_Lead(string codditt, int attivita, out int lead, ref string msgErrore)
        {
            ClsAttivita objAttivita = new ClsAttivita();
            return objAttivita.Attivita_Lead(codditt, attivita, out lead, ref msgErrore);
        }

        #region Import di documenti con barcode aziendali variabili

        /// <summary>
        /// 
        /// Metodo permette solo di verificare se il barcode passato corrispone ad un
        /// barcode aziendale variabile del database su cui viene attivato il metodo. 
        /// 
        /// In caso di scorrispondenza ritorna il codice della categoria a cui i parametri corrispondono al fine di poter effettuare successivammente l'archiviazione senza ulteriori step di verifica.
        /// NON E' GESTITA LA POSSIBILITA' DA PARTE DEL METODO DI EFFETTUARE ARCHIVIAZIONI CON I PARAMETRI IN INPUTS
        /// SIGNIFICA CHE, NON ESISTONO PRINCIPALMENTE 2 MAPPATURE DI BARCODE PERSONALIZZATI CON FORMATO UGUALE MA CON IDENTIFICATIVE DI BARCODE DIFFERENTI CHE VENGONO
        /// DFINITI COME UGUALI. SE SI LANCIA IL METODO LA PRIMA VOLTA CON 2 MAPPATURE DI QUESTO GENERE, NON CI SARA' MAI LA POSSIBILITè, IN QUESTA STESSA RELAZIONE DI ARCHIVIARE CON L'ALTRA CATEGORIA.
        ///  
        /// </summary>
        public bool SDK_GetCategoriaBarcodePersonalizzati(
              string nomeUtenteBus,
              string AziendaBus,
              string DittaBUS,
              string barcode,
            out int CodCategoria,
            out int CodMappaturaBarcode,
            out string DescrizioneCategoria,
            ref string MsgError)
        {

            // -1 is the "not found" marker; both the loop's duplicate check and the final return
            // test CodCategoria against it, so any real category code must never be -1.
            CodCategoria = -1;
            CodMappaturaBarcode = -1;
            DescrizioneCategoria = string.Empty;





            // Every category header is scanned, ordered by description. Because a second match
            // ends the method with an error, the order only decides which match is reported in the
            // outputs at that point.
            List<TestaCategoria> ltTestateCateg = ClsCategoria.GetTestateOrderBy("Descrizione");
            for (int z = 0; z < ltTestateCateg.Count; z++)
            {
                // Rights are read for the current framework ditta, the category code and the
                // literal "C". A category is considered only when that record exists and grants
                // Scrittura; any other category is skipped even if the barcode would match it.
                ClsDirittiDitta objDirDitta = new ClsDirittiDitta();
                objDirDitta = objDirDitta.GetByPK(ClsFramework.CodiceDitta, ltTestateCateg[z].Codice, "C");
                if (objDirDitta != null && objDirDitta.Scrittura)
                {
                    // Each barcode mapping defined for the category is tried; a null collection
                    // simply skips the category.
                    TestaMappaturaBarcode_Collection testMappaturaBarcode_col = TestaMappaturaBarcode.GetByCategoria(ltTestateCateg[z].Codice.Value);
                    if (testMappaturaBarcode_col != null)
                    {
                        foreach (TestaMappaturaBarcode testMappaturaBarcode in testMappaturaBarcode_col)
                        {
                            using (ClsDocumento objDocumento = new ClsDocumento(this))
                            {
                                // The body rows of this category and mapping give the positions
                                // that VerificaMappaturaBarcode checks against the barcode; the
                                // last argument is passed as false.
                                CorpoMappaturaBarcode_Collection corpMappatura = CorpoMappaturaBarcode.GetByCategoriaTestata(ltTestateCateg[z].Codice.Value, testMappaturaBarcode.Codice.Value);

                                // A true result means the barcode fits this mapping; the match is
                                // then checked against any earlier one before it is stored.
                                if (ClsDocumento.VerificaMappaturaBarcode(
                                                        ltTestateCateg[z].Codice.Value,
                                                        testMappaturaBarcode.Codice.Value,
                                                        corpMappatura,
                                                        barcode,
                                                        false))
                                {
                                    //Effettua il controllo per vedere se per lo stesso barcode ci siano 2 categorie esistenti

                                    if (CodCategoria == -1)
                                    {
                                        // The first match fills all three outputs together, so the
                                        // code, mapping and description always belong to the same
                                        // category.
                                        CodCategoria = ltTestateCateg[z].Codice.Value;
                                        CodMappaturaBarcode = testMappaturaBarcode.Codice.Value;
                                        DescrizioneCategoria = ltTestateCateg[z].Descrizione;
                                    }
                                    else
                                    {
                                        // A second match anywhere, in another category or another
                                        // mapping of the same one, returns false with error e806.
                                        // Example: the barcode fits category 3 mapping 1 and then
                                        // category 7 mapping 2, so the method returns false while
                                        // CodCategoria still holds 3 and CodMappaturaBarcode still
                                        // holds 1.
                                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e806);
                                        return false;
                                    }

                                }
                            }
                        }
                    }
                }
            }

            //Se esiste la categoria di ritorno con il valore tornato > di -1

            if (CodCategoria != -1) return true;
            // When nothing matched, false is returned without touching MsgError, so the caller's
            // earlier text is still there.
            return false;
        }

        /// <summary>
        /// Convenience overload that passes bBarcodepersonalizzati as false, so this path always
        /// logs in with the given user, company and ditta before archiving.
        /// </summary>
        public bool SDK_ArchiviaDocumentoInCategoriaDaBarcode(
            string nomeUtenteBus,
            string AziendaBus,
            string DittaBUS,
            int codCagoria,
            int codMappatura,
            string barcode,
            string PathFile,
            bool MantieniFile,
            out int idDoc,
            out string MsgError)
        {
           return  SDK_ArchiviaDocumentoInCategoriaDaBarcode(nomeUtenteBus, AziendaBus, DittaBUS, codCagoria, codMappatura, barcode, PathFile, MantieniFile, false, out idDoc, out MsgError);
        }
        /// <summary>
        /// Builds a new document from a barcode and a file. It first extracts the field values from
        /// the barcode using the chosen mapping, then loads an empty document for the category,
        /// fills its fields, attaches the file and saves it. idDoc is the saved document's id, or
        /// -1 when saving fails.
        /// </summary>
        public bool SDK_ArchiviaDocumentoInCategoriaDaBarcode(
         string nomeUtenteBus,
         string AziendaBus,
         string DittaBUS,
         int codCagoria,
         int codMappatura,
         string barcode,
         string PathFile,
         bool MantieniFile,
         bool bBarcodepersonalizzati,
         out int idDoc,
         out string MsgError)
        {


            // Outputs are set before the login so that a failed login returns false with idDoc =
            // -1 and an empty message.
            idDoc = -1;
            MsgError = string.Empty;



            //Effettua Login
            if (bBarcodepersonalizzati == false)
            {
                if (!Login(nomeUtenteBus, AziendaBus, DittaBUS, false)) 
                    return false;
            }

            // Collects field name to extracted text pairs; the keys must match CorpoCat.Nome of
            // the document's fields for the values to be copied later.
            Dictionary<string, object> lstCmapiPossibilitConValore = new Dictionary<string, object>();

            CorpoMappaturaBarcode_Collection corpMappatura = new CorpoMappaturaBarcode_Collection();

            // The body rows for the given category and mapping replace the empty collection
            // created just above.
            corpMappatura = CorpoMappaturaBarcode.GetByCategoriaTestata(codCagoria, codMappatura);
            // The category's field definitions link a mapping row's CodCampo to a field name
            // through NumCampo.
            List<CorpoCategoria> ltCampi = new ClsCategoria(this).GetByCodice(codCagoria);

            foreach (CorpoMappaturaBarcode cmb in corpMappatura)
            {
                try
                {
                    // Only rows whose TipoDato is "A" take a value from the barcode. Inizio is a
                    // zero-based start and Lunghezza a length. Example: barcode "AB12345XY" with
                    // Inizio 2 and Lunghezza 5 gives "12345".
                    if (cmb.TipoDato == "A")
                    {
                        // If Inizio plus Lunghezza runs past the end of the barcode, Substring
                        // throws. The catch below then skips only that row, and the other fields
                        // are still extracted.
                        string valore = barcode.Substring(Convert.ToInt32(cmb.Inizio), Convert.ToInt32(cmb.Lunghezza));
                        // A mapping row whose field number is not in the category is ignored
                        // rather than causing an error.
                        CorpoCategoria cc = ltCampi.Find(x => x.NumCampo == cmb.CodCampo);
                        if (cc != null)
                        {
                            // Dictionary.Add throws on a repeated field name. The exception is
                            // caught per row, so when two rows target the same field the first
                            // value wins.
                            lstCmapiPossibilitConValore.Add(cc.Nome, valore);
                        }
                    }
                }
                catch (Exception ex)
                {
                }
            }

            // Both outputs are reset again before the save phase, so nothing from the extraction
            // loop can leak into them.
            idDoc = -1;
            MsgError = string.Empty;

            try
            {
                // Document id 0 is requested for the category; the returned object's ValoriCorpo
                // holds the category fields to fill before saving.
                ClsDocumento objDocumento = ClsDocumento.GetDocumentoById( (codCagoria), 0, false);
                objDocumento.MantieniFileOriginale = (MantieniFile);


                // The whole barcode is written into the field named "BarcodeNTSP" (the same text
                // CampoBarcodeNtsp returns). If the category has no such field, Find returns null
                // and the resulting exception is caught, giving false with its message.
                objDocumento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("BarcodeNTSP")).Valore = barcode;

                // Each extracted value is copied onto every field with the same name, using the
                // value's string form.
                foreach (KeyValuePair<string, object> campoValore in lstCmapiPossibilitConValore)
                {
                    for (int z = 0; z < objDocumento.ValoriCorpo.Count; z++)
                    {
                        if (campoValore.Key == objDocumento.ValoriCorpo[z].CorpoCat.Nome)
                            objDocumento.ValoriCorpo[z].Valore = campoValore.Value.ToString();

                    }

                }
                // The file content is loaded from PathFile, and the same path is stored as both
                // the full path and the download path. The file name part is then set as the
                // document's file name.
                objDocumento.LoadStreamFromfile(PathFile, false);
                objDocumento.PathCompletoFile = PathFile;
                objDocumento.PathCompletoFileDowload = PathFile;
                string NameFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                objDocumento.SetNomeFile(NameFile);
                // This call may write text into MsgError, but the save below still runs, so a true
                // result can come back with a non-empty message.
                objDocumento.AggiornaAtributiDaTabelleBase(out MsgError);



                // Only a successful save sets idDoc. A save that returns false without throwing
                // leaves idDoc at -1 and MsgError as set by the attribute update.
                if (objDocumento.SalvaDocumento())
                {

                    idDoc = objDocumento.IdDocumento.Value;
                    return true;
                }
            }
            catch (Exception exx)
            {
                MsgError = exx.Message;
                return false;
            }
            return false;
        }

        /// <summary>
        /// Static read of the framework login, shared by every instance in the process.
        /// </summary>
        public static string LoginBF
        {
            get { return ClsFramework.Login; }
        }

        /// <summary>
        /// Static read of the framework's current ditta code; it is the same value the category
        /// rights check uses.
        /// </summary>
        public static string DittaBF
        {
            get { return ClsFramework.CodiceDitta; }
        }




        /// <summary>
        /// Forwards a barcode substitution request to a new ClsBarcodeTranscodifiche.
        /// bSostituzioniEffettuate and the output string come back by ref exactly as that helper
        /// sets them.
        /// </summary>
        public bool StringaSostitutivaInBarcode(bool bDecodifica
                  , ClsBarcodeTranscodifiche.enumTipologieTranscodifiche tipoTranscodifica
                  , string partialStringBarcode_Input
                  , ref bool bSostituzioniEffettuate
                  , ref string partialStringBarcode_Output)
        {
            ClsBarcodeTranscodifiche objBarTranscodifiche = new ClsBarcodeTranscodifiche();
            return objBarTranscodifiche.StringaSostitutivaInBarcode(bDecodifica,
                                                                    tipoTranscodifica,
                                                                    partialStringBarcode_Input,
                                                                    ref bSostituzioniEffettuate,
                                                                    ref partialStringBarcode_Output);
        }

        #endregion

        #region Ricerche documenti generiche


        /// <summary>
        /// The name of the document field that stores the whole barcode; the archiving method looks
        /// this same name up in ValoriCorpo.
        /// </summary>
        public static string CampoBarcodeNtsp
        {
            get { return "BarcodeNTSP"; }
        }

        /// <summary>
        /// Data ultima modifica di un documento.
        /// </summary>
        /// <param name="lstFiltri">[idCampo, valore da ricercare]</param>
        /// <returns>
        /// Se un campo dei filtri non esiste nella categoria restituisce DateTime.MinValue e valorizza msgErrore.
        /// </returns>
        public static DateTime GetDataUltMod(string login, string codDitta, string strAzinedaBusiness, int idCategoria, Dictionary<int, string> lstFiltri, ref string msgErrore)
        {
            // Each entry maps a field number to a value. The number is turned into the field's
            // name and type letter for this category, and an equality filter is built from them.
            // Filters follow the dictionary's order, and an empty dictionary gives an empty filter
            // list.
            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            foreach (KeyValuePair<int, string> kpc in lstFiltri)
            {
                ClsStrutturaProspettive cs = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, kpc.Key);
                // The first field number not found in the category stops the method with error
                // e805 and DateTime.MinValue; no partial search is run.
                if (cs == null)
                {
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e805, idCategoria.ToString(), kpc.Key.ToString());
                    return DateTime.MinValue;
                }

                ClsFiltroGenerico flt = new ClsFiltroGenerico();
                flt.NomeFiltro = cs.Nome;
                flt.Tipo = Tipo.GetTipoGenericByLettera(cs.Tipo);
                flt.Operatore = "=";
                flt.Valore = kpc.Value;
                filtri.Add(flt);
            }

            // The actual lookup runs in ClsDocumento with the caller's login, ditta and business
            // company.
            return ClsDocumento.GetDataUltMod(login, codDitta, strAzinedaBusiness, idCategoria, filtri);
        }

        #endregion //Ricerche documenti generiche

        /// <summary>
        /// Builds equality filters from field numbers exactly as GetDataUltMod does. It then maps
        /// the business company and ditta to a document ditta, initialises a fresh SDK instance for
        /// that login and ditta, and asks ClsDocumento for the zip. An empty string is returned on
        /// every failure, with msgErrore describing it.
        /// </summary>
        public static string setZipByCategoria(string login,
                                                string codDitta,
                                                string strAzinedaBusiness,
                                                int idCategoria,
                                                Dictionary<int, string> lstFiltri,
                                                string pathZip,
                                                ref string msgErrore)
        {

            // codUtente receives the mapped ditta, and codUtenteErrore receives the initialisation
            // error text appended to the login failure message.
            string codUtente = "";
            string codUtenteErrore = "";

            //Lista di filtri
            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            foreach (KeyValuePair<int, string> kpc in lstFiltri)
            {
                ClsStrutturaProspettive cs = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, kpc.Key);
                // An unknown field number stops here with a plain text message rather than a coded
                // error.
                if (cs == null)
                {
                    msgErrore = "Campo non trovato per la categoria:" + idCategoria + "numero:" + kpc.Key.ToString();
                    return "";
                }

                ClsFiltroGenerico flt = new ClsFiltroGenerico();
                flt.NomeFiltro = cs.Nome;
                flt.Tipo = Tipo.GetTipoGenericByLettera(cs.Tipo);
                flt.Operatore = "=";
                flt.Valore = kpc.Value;
                filtri.Add(flt);
            }

            //Verifico la ditta
            ClsBusDitte objBusDitta = ClsBusDitte.GetByDittaBusiness(codDitta, strAzinedaBusiness);
            // Without a ditta mapping for the given company and ditta pair, no initialisation or
            // zip is attempted.
            if (objBusDitta == null)
            {
                msgErrore = "Nessuna ditta BusinessFile associata all'azienda Bus: " + strAzinedaBusiness + " e ditta Bus:" + codDitta;
                return "";
            }

            // From here on the mapped DittaBed replaces codDitta, both for initialisation and for
            // the zip call.
            codUtente = objBusDitta.DittaBed;
            IntegrazioneSdk.ClsIntegrazioneSdk objIntegrazioneSdk = new IntegrazioneSdk.ClsIntegrazioneSdk();
            // Initialisation runs on a new instance, not on this one; only on success does the zip
            // request go ahead.
            if (objIntegrazioneSdk.InitFunzioniGestione(login, codUtente, out codUtenteErrore))
            {
                return ClsDocumento.setZipByCategoria(login, codUtente, strAzinedaBusiness, idCategoria, filtri, pathZip, ref msgErrore);
            }

            msgErrore = "Login fallito!" + codUtenteErrore;
            return "";

        }
        /// <summary>
        /// Same flow as setZipByCategoria (filters, ditta mapping, initialisation) but ends in
        /// ClsDocumento.setDowloadByCategoria; pathZip is passed through unchanged.
        /// </summary>
        public static string setDowloadByCategoria(string login,
                                                    string codDitta,
                                                    string strAzinedaBusiness,
                                                    int idCategoria,
                                                    Dictionary<int, string> lstFiltri,
                                                    string pathZip,
                                                    ref string msgErrore)
        {
            string codUtente = "";
            string codUtenteErrore = "";

            //Lista di filtri
            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            foreach (KeyValuePair<int, string> kpc in lstFiltri)
            {
                ClsStrutturaProspettive cs = ClsStrutturaProspettive.GetByCodiceNumCampo(idCategoria, kpc.Key);
                // As in the zip method, the first unknown field number ends the call with an empty
                // string.
                if (cs == null)
                {
                    msgErrore = "Campo non trovato per la categoria:" + idCategoria + "numero:" + kpc.Key.ToString();
                    return "";
                }

                ClsFiltroGenerico flt = new ClsFiltroGenerico();
                flt.NomeFiltro = cs.Nome;
                flt.Tipo = Tipo.GetTipoGenericByLettera(cs.Tipo);
                flt.Operatore = "=";
                flt.Valore = kpc.Value;
                filtri.Add(flt);
            }

            //Verifico la ditta
            ClsBusDitte objBusDitta = ClsBusDitte.GetByDittaBusiness(codDitta, strAzinedaBusiness);
            // A missing ditta mapping returns an empty string with a message naming the company
            // and ditta.
            if (objBusDitta == null)
            {
                msgErrore = "Nessuna ditta BusinessFile associata all'azienda Bus: " + strAzinedaBusiness + " e ditta Bus:" + codDitta;
                return "";
            }

            codUtente = objBusDitta.DittaBed;
            IntegrazioneSdk.ClsIntegrazioneSdk objIntegrazioneSdk = new IntegrazioneSdk.ClsIntegrazioneSdk();
            // The mapped ditta and a new instance are used here, as in the zip method.
            if (objIntegrazioneSdk.InitFunzioniGestione(login, codUtente, out codUtenteErrore))
            {
                return ClsDocumento.setDowloadByCategoria(login, codUtente, strAzinedaBusiness, idCategoria, filtri, pathZip, ref msgErrore);
            }

            msgErrore = "Login fallito!" + codUtenteErrore;
            return "";

        }

        #region Gestione Fascicoli
        /// <summary>
        /// Restituisce idFascicolo di un fascicolo associato ad una commessa.
        /// </summary>
        /// <param name="codDitta">Codice ditta</param>
        /// <param name="codAzBusiness">Azienda di business</param>
        /// <param name="codCommessa">codice commessa</param>
        /// <param name="codiceFascicolo">Codice fascicolo ritorno</param>
        /// <param name="errore">Gestione errore</param>
        /// <returns>True se tutto sto perfetto :D </returns>
        public bool SDK_GetCodiceFascicoloByCodiceCommessa(string codDitta, string codAzBusiness, int codCommessa, ref int codiceFascicolo, ref string errore)
        {
            // Success depends on errore, not on the returned code: true only when the helper
            // leaves errore null or empty. codiceFascicolo is assigned whatever the helper
            // returns, even when errore is set.
            bool result = false;
            try
            {
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodCommessa(codDitta, codAzBusiness, codCommessa, out errore);
                if (string.IsNullOrEmpty(errore))
                {
                    result = true;
                }
            }
            catch (Exception ex)
            {
                // On an exception codiceFascicolo keeps the caller's value and errore carries the
                // exception message.
                errore = ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Restituisce idFascicolo di un fascicolo associato ad una opportunità
        /// </summary>
        /// <param name="codDitta">Codice ditta</param>
        /// <param name="codAzBusiness">Azienda di business</param>
        /// <param name="codOppo">codice opportunità</param>
        /// <param name="codiceFascicolo">Codice fascicolo ritorno</param>
        /// <param name="errore">Gestione errore</param>
        /// <returns>True se tutto sto perfetto :D </returns>
        public bool SDK_GetCodiceFascicoloByCodiceOppo(string codDitta, string codAzBusiness, int codOppo, ref int codiceFascicolo, ref string errore)
        {
            // Same rule as the commessa lookup: true only if the helper reports no error text.
            bool result = false;
            try
            {
                // The opportunity code is the only key besides ditta and business company.
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodOppo(codDitta, codAzBusiness, codOppo, out errore);
                if (string.IsNullOrEmpty(errore))
                {
                    result = true;
                }
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Restituisce idFascicolo di un fascicolo associato ad un'offerta.
        /// </summary>
        public bool SDK_GetCodiceFascicoloByCodiceOfferta(string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork, ref int codiceFascicolo, ref string errore)
        {
            // Offers are identified by year, number, series and document type; the result follows
            // the same empty-error rule.
            bool result = false;
            try
            {
                codiceFascicolo = ClsFascicolo.GetCodiceFascicoloByCodOfferta(codDitta, codAzBusiness, td_anno, td_numord, td_serie, td_tipork, out errore);
                if (string.IsNullOrEmpty(errore))
                {
                    result = true;
                }
            }
            catch (Exception ex)
            {
                // An exception leaves codiceFascicolo unchanged and returns false.
                errore = ex.Message;
            }
            return result;
        }


        /// <summary>
        /// Setto il blocco di un fascicolo ( Blocca o sblocca )
        /// </summary>
        /// <param name="fascicolo_testa_ID">id fascicolo</param>
        /// <param name="isBloccato"> Bool bloccato</param>
        /// <param name="errore">Gestione errore</param>
        /// <returns>True se tutto sto perfetto :D </returns>
        public bool SDK_SetBloccoFascicolo(int fascicolo_testa_ID, bool isBloccato, ref string errore)
        {
            // Here the helper's own bool is the result; errore is whatever the helper writes
            // through out, or the exception message.
            bool result = false;

            try
            {
                result = ClsFascicolo.SetBloccoFascicolo(fascicolo_testa_ID, isBloccato, out errore);
            }

            catch (Exception ex)
            {
                errore = ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Duplica un fascicolo nel fascicolo di destinazione
        /// </summary>
        /// <param name="errore">Gestione errore</param>
        /// <returns>True se tutto sto perfetto :D </returns>
        public bool SDK_DuplicaFascicolo(int codFasc, int idFascicoloDestinazione, bool IsDuplica, ref string errore)
        {
            // The helper decides the outcome from IsDuplica and the two folder ids; this method
            // only catches exceptions.
            bool result = false;

            try
            {
                result = ClsFascicolo.DuplicaFascicolo(codFasc, idFascicoloDestinazione, IsDuplica, out errore);
            }

            catch (Exception ex)
            {
                errore = ex.Message;
            }
            return result;
        }
        /// <summary>
        /// Imposta la revisione di un'offerta CRM.
        /// </summary>
        /// <param name="codDitta">Codice ditta</param>
        /// <param name="codAzBusiness">Azienda di business</param>
        /// <param name="IsSposta">se false Copia</param>
        public bool SDK_SetRevisioneCRM_Offerta(string codDitta, string codAzBusiness, short td_anno, int td_numord, string td_serie, string td_tipork, bool IsSposta, int codCagtOrig, int codCagtDest, ref string errore)
        {
            // A new ClsInfoBus handles the revision; the origin and destination codes pass through
            // unchanged, and IsSposta is passed as given.
            bool result = false;
            try
            {
                result = new ClsInfoBus().SetRevisioneCRM_Offerta(codDitta, codAzBusiness, td_anno, td_numord, td_serie, td_tipork, IsSposta, codCagtOrig, codCagtDest, ref errore);
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }
            return result;

        }


        #endregion

        #region Gestione documenti

        /// <summary>
        /// Estrae il file in una determinata directory.
        /// Aggiorna il flag del database per far vedere che il file è estratto
        /// </summary>
        /// <param name="idCategoria"> id Categoria</param>
        /// <param name="idDocumento">id Documneto della categoria</param>
        /// <param name="percorsoFileEstrazione">path di estrazione</param>
        /// <param name="percorsoFileEstratto"> path_file_estratto</param>
        /// <param name="errore">Errore</param>
        public bool SDK_DocumentoCheckout(int idCategoria, int idDocumento, string percorsoFileEstrazione, ref string percorsoFileEstratto, ref string errore)
        {
            // Result stays false, with errore empty, when no document exists for the category and
            // id pair.
            bool result = false;
            errore = string.Empty;
            percorsoFileEstratto = string.Empty;

            try
            {
                // The document is read fresh by category and id each call; the lock state is taken
                // from it.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDoc != null)
                {
                    //Controllo se il file è già estratto
                    if (!objDoc.IsLockFileEstratto)
                    {
                        //Carico le info sull'utente
                        ClsUtenti objUtente = new ClsUtenti();
                        // The current framework login is looked up; if that fails, the given
                        // extraction path is used unchanged, even if empty.
                        if (objUtente.GetUtente(ClsFramework.Login, out objUtente))
                        {
                            //Se percorsoFileEstrazione non è settato prendo dalll'utente il percrso di estrazione.
                            //Se non è settato nell'utente prendo la cartella locale dell'utente.
                            if (string.IsNullOrEmpty(percorsoFileEstrazione))
                            {
                                // Path choice order: the caller's path, then the user's
                                // CartellaEstratti, then the framework's local user folder.
                                if (string.IsNullOrEmpty(objUtente.CartellaEstratti))
                                {
                                    percorsoFileEstrazione = ClsFramework.PATH_LOCAL_USER;
                                }
                                else
                                {
                                    percorsoFileEstrazione = objUtente.CartellaEstratti;
                                }
                            }
                        }

                        // The file path is built with a backslash. Example: "C:\Estratti" and file
                        // "fattura.pdf" give "C:\Estratti\fattura.pdf"; a trailing backslash in
                        // the folder would produce a doubled separator.
                        percorsoFileEstratto = percorsoFileEstrazione + "\\" + objDoc.getNomeFile();
                        objDoc.PathCartellaEstratti = percorsoFileEstrazione;
                        // The lock fields are written only after a successful download, so a
                        // failed download leaves the document unlocked and returns false.
                        result = objDoc.DowloadFile(percorsoFileEstratto, false);
                        if (result)
                        {
                            // These three lock fields are what checkin and SDK_DocumentoIsEstratto
                            // read, and AggiornaEstrazioneFile persists them.
                            objDoc.IsLockFileEstratto = true;
                            objDoc.UtenteFileEstratto = objUtente.Login;
                            objDoc.DataFileEstratto = DateTime.Now;
                            objDoc.AggiornaEstrazioneFile();
                        }
                    }
                    else
                    {
                        // A document that is already locked is not downloaded again; the message
                        // names the extraction folder and the user who holds it.
                        errore = string.Format("Il file {0} risulta estratto da {1}", objDoc.PathCartellaEstratti, objDoc.UtenteFileEstratto);
                    }
                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }
            return result;
        }

        /// <summary>
        /// Si carica il documento, e aggiorna il file nel database (es: se è stato modificato).
        /// </summary>
        /// <param name="idCategoria"> id Categoria</param>
        /// <param name="idDocumento">id Documneto della categoria</param>
        /// <param name="pathFileEstrazione">percorso del file di estrazione</param>
        /// <param name="errore">Errore</param>
        public bool SDK_DocumentoCheckin(int idCategoria, int idDocumento, string pathFileEstrazione, ref string errore)
        {
            // Checkin needs an existing, locked document whose extracting user is the current
            // login; otherwise false is returned with a message, or with no message when the
            // document is missing.
            bool result = false;
            errore = string.Empty;

            try
            {
                // As in checkout, the lock state is read from a fresh copy of the document.
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);

                if (objDoc != null)
                {
                    //Controllo se il file è già estratto
                    if (objDoc.IsLockFileEstratto)
                    {
                        //Effettuo il checkin solo se l'utente che ha estratto il documento è quello connesso
                        if (ClsFramework.Login.ToLower() == objDoc.UtenteFileEstratto.ToLower())
                        {
                            // Reached only when the logins match ignoring case, e.g. "ADMIN" and
                            // "admin". The extracted file is expected at the given folder plus the
                            // stored file name.
                            string path_file_estratto = pathFileEstrazione + "\\" + objDoc.getNomeFile();

                            if (!string.IsNullOrEmpty(path_file_estratto))
                            {
                                //Salvo nel database il file della cartella di estrazione
                                objDoc.PathCompletoFileDowload = path_file_estratto;
                                // The extracted file becomes the document's download path and is
                                // saved. The local copy is deleted only after the save succeeds,
                                // so a failed save keeps the user's file.
                                if (objDoc.SalvaDocumento())
                                {
                                    //Cancello il file dalla cartella di estrazione
                                    GestoreFiles.ClsGestoreFiles.DeleteFile(path_file_estratto, false);
                                    result = true;
                                }
                            }
                        }
                        else
                        {
                            // Another user's lock blocks the checkin; the message names the folder
                            // and the lock owner.
                            errore = string.Format("Impossibile archiviare il file {0} perchè estratto da altro utente '{1}'", objDoc.PathCartellaEstratti, objDoc.UtenteFileEstratto);
                        }
                    }
                    else
                    {
                        // A document that was never checked out cannot be checked in.
                        errore = string.Format("Il file {0} non risulta estratto", objDoc.PathCartellaEstratti);
                    }
                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
            }

            return result;
        }

        /// <summary>
        /// Controlla se il file è estratto ritornano la path i dati di estrazione utente.
        /// </summary>
        /// <param name="idCategoria"> id Categoria</param>
        /// <param name="idDocumento">id Documneto della categoria</param>
        /// <param name="errore">Errore</param>
        /// <returns>ritorna true se il file è estratto</returns>
        public bool SDK_DocumentoIsEstratto(int idCategoria, int idDocumento, ref string messaggio, ref string errore)
        {
            // Returns true only for a locked document; messaggio then holds the full extracted
            // path and the user. A missing document gives false with both strings empty.
            bool result = false;
            errore = string.Empty;
            messaggio = string.Empty;

            try
            {
                ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, idDocumento, false);
                if (objDoc != null)
                {
                    if (objDoc.IsLockFileEstratto)
                    {
                        messaggio = string.Format("Il file {0} risulta estratto da {1}", objDoc.PathCartellaEstratti + "\\" + objDoc.getNomeFile(), objDoc.UtenteFileEstratto);
                        result = true;
                    }

                }
                objDoc = null;
            }
            catch (Exception ex)
            {
                // On an exception messaggio is cleared and the error text goes to errore, so a
                // message is never returned together with an error.
                messaggio = string.Empty;
                errore = ex.Message;
            }


            return result;
        }

        #endregion

        #region Ricerca Avanzata

        /// <summary>
        /// Si rimane valido solo per i parametri di codAzBusiness/nomeBus/dittaBus/codCateg
        ///metodo valido se si vuole utilizzare solo il Codice della categoria,
        ///passeremo al metodo la categoria,
        ///il metodo salverà i parametri in searchFilters e
        ///farà automaticamente la ricerca nell'engine.
        ///La ritornerà la ricerca tramite dictionary<int,List<int>> e identficativo della categoria  e gli identifivi dei documenti.
        /// </summary>
        public bool SDK_RicercaDocByCategoria(ClsBusSalvataggio busSalvataggioSDK,
                                        int codCateg,
                                        out Dictionary<int, List<int>> documentiTrovati,
                                        out string error)
        {
            //Metodi per la ricerca delle categorie.

            #region BusSalvataggio
            bool result = false;
            // documentiTrovati starts empty, so callers get an empty dictionary rather than null
            // when login, mapping or search fails.
            error = string.Empty;
            documentiTrovati = new Dictionary<int, List<int>>();

            // The saving parameters supply the business user and ditta for the login below.
            string strUtenteBUS = busSalvataggioSDK.UtenteBUS;
            string strDittaBUS = busSalvataggioSDK.DittaBUS;

            try
            {
                ClsDocumento objDocumento = new ClsDocumento(this);
                // Login failure skips everything and returns false with an empty error.
                if (Login(strUtenteBUS, busSalvataggioSDK.AziendaBus, strDittaBUS))
                {

                    // The SDK saving parameters are turned into the ClsInfoBus that the mapping
                    // check and the search work on.
                    ClsInfoBus objBusSave = SetBusSalvataggio(busSalvataggioSDK);
                    objDocumento.BusSalvataggio = objBusSave;
                    // result is the mapping check's outcome, so true means the mapping was valid
                    // even if no documents match.
                    result = objDocumento.ControllaMappatura(objDocumento.BusSalvataggio, false, out error);
                    if (result)
                    {
                        // Serie and Registro as left by the mapping check are copied onto
                        // objBusSave, which then becomes the search input.
                        objBusSave.Serie = objDocumento.BusSalvataggio.Serie;
                        objBusSave.Registro = objDocumento.BusSalvataggio.Registro;

                        objDocumento.BusSalvataggio = objBusSave;
                        // The search returns document ids grouped by category, and only the entry
                        // for codCateg is kept. Dictionary keys are unique, so the output has at
                        // most one entry; e.g. {2:[10,11], 5:[7]} with codCateg 5 gives {5:[7]}.
                        foreach (KeyValuePair<int, List<int>> ksPC in objDocumento.BusSalvataggio.GetRicercaDocumenti(false))
                        {
                            if (ksPC.Key == codCateg)
                            {
                                documentiTrovati.Add(ksPC.Key, ksPC.Value);
                            }
                        }

                    }

                    #endregion

                }

            }
            catch (Exception ex)
            {
                error = ex.Message;
            }

            return result;
        }


        #region Gestione Messaggi

        /// <summary>
        /// Visualizza i Messaggi di Errore
        /// </summary>
        public static bool VisualizzaMessaggi
        {
            // Reads and writes a static flag in the message manager, so the change applies to the
            // whole process.
            get { return GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio; }
            set 
            {
                GestoreMessaggi.ClsGestioneMessaggi.VisualizzaMessaggio = value;
            }
        }
        
        /// <summary>
        /// Tipo di visualizzazione dei messaggi di errore
        /// </summary>
        public static Utility.ClsStrutture.enumMessaggeType TipoMessaggio
        {
            get { return GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio; }
            // Setting the type also sets VisualizzaMessaggi: true only for MessageBox, false for
            // any other type. Setting VisualizzaMessaggi afterwards overrides this, so the order
            // of the two assignments matters.
            set 
            {
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = value;

                if (value == Utility.ClsStrutture.enumMessaggeType.MessageBox)
                {
                    IntegrazioneSdk.ClsIntegrazioneSdk.VisualizzaMessaggi = true;
                }
                else
                {
                    IntegrazioneSdk.ClsIntegrazioneSdk.VisualizzaMessaggi = false;
                }
            }
        }

        /// <summary>
        /// Clears the message manager's shared error list; messages gathered by earlier calls are
        /// lost.
        /// </summary>
        public static void AzzeraListaMessaggiErrore()
        {
            GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        /// <summary>
        /// Returns the message manager's current error list as that class provides it.
        /// </summary>
        public static List<GestoreMessaggi.ClsErrore> GetListaMessaggiErrore()
        {
            return GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
        }

        /// <summary>
        /// Tipo di visualizzazione attuale dei messaggi di errore
        /// </summary>
        public static Utility.ClsStrutture.enumMessaggeType TipoMessaggioAttuale
        {
            // Separate from TipoMessaggio: setting this one does not change VisualizzaMessaggi.
            get { return GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggioAttuale; }
            set
            {
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggioAttuale = value;
            }
        }
        #endregion

        #endregion

    }
}
