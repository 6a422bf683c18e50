/*
 * Fills, checks and exports the field values of a ClsDocumento. ControllaMappatura rebuilds
 * BusSalvataggio from an SDK object and checks it before archiving. AggiornaAtributiDaMappatura
 * later reads BusSalvataggio.FromXml to choose between an XML mapping and a management-system
 * mapping. Both paths build a dictionary from field number to value and write it into ValoriCorpo,
 * applying date cut-offs and default values. On one path, setting a primary-key field also pulls
 * the related fields from a base table. Static helpers turn same-category documents into a
 * DataTable, copy or zip a category's files, map ids to file paths by barcode, and remove a
 * document from a fascicolo.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Utility;

namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, System.ICloneable
    {
        #region Varie

        /// <summary>
        /// Restituisce lo zip di una cartella
        /// </summary>
        /// <param name="PathBase">Cartella da cui recuperare il file</param>
        /// <param name="sNomeFile">Nome del file Zip da generare (comprese eventuali sottocartelle)</param>
        /// <param name="sMessaggio">Restituisce un eventuale messaggio d'errore</param>
        public static bool GetZipFile(string PathBase, string sNomeFile, List<Utility.Documento> listaDoc, out string sMessaggio)
        {
            // Placeholder for the temporary path that this short overload does not return to its
            // caller.
            string pathTmp = "";
            // Passes an empty relative temporary path, so ClsZip.ComprimiCartella receives "" for
            // it.
            return GetZipFile(PathBase, "", sNomeFile, listaDoc, out pathTmp, out sMessaggio);
        }
        /// <summary>
        /// Restituisce lo zip di una cartella
        /// </summary>
        /// <param name="PathBase">Cartella da cui recuperare il file</param>
        /// <param name="sNomeFile">Nome del file Zip da generare (comprese eventuali sottocartelle)</param>
        /// <param name="sMessaggio">Restituisce un eventuale messaggio d'errore</param>
        public static bool GetZipFile(string PathBase, string PathTmpRelativo, string sNomeFile, List<Utility.Documento> listaDoc, out string pathTmpCreato, out string sMessaggio)
        {
            // The out values are set before any check so that every early return leaves them
            // defined.
            sMessaggio = "";
            pathTmpCreato = "";
            try
            {

                // The three guards run in this order: blank base path, blank zip name, then a base
                // folder that does not exist. Each one returns false with its own message and
                // nothing is compressed.
                if (PathBase.Trim() == string.Empty)
                {
                    sMessaggio = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrZipPathBaseNonSpecificato, new string[] { });
                    return false;
                }
                if (sNomeFile.Trim() == string.Empty)
                {
                    sMessaggio = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrZipNomeFileNonSpecificato, new string[] { });
                    return false;
                }
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(PathBase.Trim(), false))
                {
                    sMessaggio = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrZipCartellaInesistente, new string[] { PathBase });
                    return false;
                }

                // The base path is trimmed but sNomeFile is used as given, so it may carry
                // subfolders. For example, base "C:\out" and name "lotto\archivio" give
                // "C:\out\lotto\archivio".
                string nomeZip = PathBase.Trim() + @"\" + sNomeFile;
                string estensione = "";
                // If TrovaEstensione finds no extension, ".zip" is appended, so "archivio" becomes
                // "archivio.zip" while "archivio.zip" is left as it is.
                if (!GestoreFiles.ClsGestoreFiles.TrovaEstensione(nomeZip, out estensione))
                {
                    nomeZip += ".zip";
                }

                // This receives the per-document log from ComprimiCartella, but the list is not
                // passed back to the caller.
                List<Documento> listaLogDocumenti = new List<Documento>();

                // The files compressed are the ones in listaDoc, not a scan of PathBase. PathBase
                // only decides where the zip is written. The result and message of
                // ComprimiCartella are returned unchanged.
                return ClsZip.ComprimiCartella(listaDoc, nomeZip, true, false, "", false, "", false, PathTmpRelativo, out pathTmpCreato, out sMessaggio, out listaLogDocumenti);


            }
            catch (Exception ex)
            {
                // The inner exception's full text is preferred when there is one; otherwise the
                // outer exception's full text is used.
                sMessaggio = ex.InnerException != null ? ex.InnerException.ToString() : ex.ToString();
                return false;
            }
        }


        #endregion Varie



        /// <summary>
        /// Metodo per la conversione di una lista di ClsDocumento in una DataTable e copiare dentro i valori effettuando i controlli sulla limitazione dei campi  con le associazioni di limitazione utenti
        /// </summary>
        /// <param name="lret">Lista di ClsDocumento</param>
        /// <param name="table">DataTable conversione</param>
        /// <param name="Errore">Errore sollevato</param>
        /// <returns>Success</returns>
        public static bool ConvertToDataTable(List<ClsDocumento> lret, ref DataTable table, ref string Errore)
        {
            // The table is replaced even when the method fails, so on failure the caller gets an
            // empty table rather than its old one.
            table = new DataTable();
            Errore = "";
            try
            {
                // A null list and an empty list both return the same ErrListaDocumentiVuota
                // message.
                if (lret == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrListaDocumentiVuota, new string[] { });
                    return false;
                }

                if (lret.Count == 0)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrListaDocumentiVuota, new string[] { });
                    return false;
                }

                // The first document sets the category. Every other document must match it because
                // the columns are built only from the first document's fields.
                int idcategoria = (int)lret[0].IdCategoria;

                foreach (ClsDocumento doc in lret)
                {

                    if (doc.IdCategoria != idcategoria)
                    {
                        Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrDocumentiCategorieDiverse, new string[] { });
                        return false;
                    }
                }

                // Fields listed as not visible on the web for this category are excluded later, in
                // addition to fields marked hidden or not visible.
                ClsCampiCategoriaNonVisibiliWeb CC  =  new ClsCampiCategoriaNonVisibiliWeb();
                ClsCampiCategoriaNonVisibiliWeb_Collection campiCatNoVis  = CC.GetCollectionForCategoria(idcategoria);

                // A column is added for each field of the first document that is Visibile, not
                // NascondiAdUtente, and not in the hidden-field collection. Two such fields with
                // the same Descrizione make Columns.Add throw, and the catch reports
                // ErrConversioneDataTable.
                foreach (ValoriCorpoDocumento corpo in lret[0].ValoriCorpo)
                {
                    if (corpo.CorpoCat.Visibile && !corpo.CorpoCat.NascondiAdUtente && campiCatNoVis.Find(x=> x.NumCampo == corpo.CorpoCat.NumCampo.Value) == null)
                    {
                        Type t = typeof(string);
                        // The type letter is compared without regard to case. "D" gives DateTime,
                        // "N" gives int, "V" gives decimal, and any other letter keeps string.
                        if (corpo.CorpoCat.Tipo.ToUpper().Equals("D"))
                        {
                            t = typeof(DateTime);
                        }
                        if (corpo.CorpoCat.Tipo.ToUpper().Equals("N"))
                        {
                            t = typeof(int);
                        }
                        if (corpo.CorpoCat.Tipo.ToUpper().Equals("V"))
                        {
                            t = typeof(decimal);
                        }
                        

                        table.Columns.Add(corpo.CorpoCat.Descrizione, t);
                    }
                }

                // IdCampo is always present as a string column. It gets a value only if some
                // field's Descrizione is exactly "IdCampo".
                if (!table.Columns.Contains("IdCampo"))
                    table.Columns.Add("IdCampo", typeof(string));

                foreach (ClsDocumento doc in lret)
                {

                    // Values are matched to columns by field description, so fields filtered out
                    // above are skipped silently in every row.
                    DataRow riga = table.NewRow();

                    foreach (ValoriCorpoDocumento val in doc.ValoriCorpo)
                    {
                        // An empty value in a non-string column is stored as DBNull, because an
                        // empty string cannot fill a DateTime, int or decimal column. Any other
                        // value is stored as the raw string, and a value that cannot be stored in
                        // a typed column throws into the catch below.
                        if (table.Columns.Contains(val.CorpoCat.Descrizione))
                            riga[val.CorpoCat.Descrizione] = string.IsNullOrEmpty(val.Valore) && table.Columns[val.CorpoCat.Descrizione].DataType != typeof(string) ? (object)DBNull.Value : val.Valore;
                    }
                    table.Rows.Add(riga);

                }

                return true;

            }
            catch (Exception ex)
            {
                // The full exception text goes into the error description, not only its message.
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrConversioneDataTable, new string[] { ex.ToString() });
                return false;
            }
        }


        /// <summary>
        /// Metodo per l'aggiornamento dei valori dei campi di testata (valori, id)
        /// </summary>
        /// <param name="strError">Restituisce un eventuale messaggio di errore</param>
        /// <returns>True se l'aggiornamento è andato a buon fine, false altrimenti</returns>
        public bool AggironaAttributiFissi(Dictionary<int, string> elencoValori, out string strError)
        {
            // The header values are written through the same routine used by the management-system
            // mapping, so primary-key lookups and default values apply here too.
            strError = "";
            bool Check = true;
            try
            {
                AggionacampiValori(elencoValori);
                // Check is never changed, so success just means AggionacampiValori did not throw.
                return Check;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Metodo per aggiornare gli attributi di una categoria con i valori di Id e della Tabella Base
        /// </summary>
        /// <param name="strError">Restituisce un eventuale messaggio di errore</param>
        /// <returns>True se l'aggiornamento è andato a buon fine, false altrimenti</returns>
        public bool AggiornaAtributiDaTabelleBase(out string strError)
        {
            // For each primary-key field that has a value, this looks up the base-table row whose
            // key equals that value. It then copies that row's columns into the document's other
            // fields of the same table and group.
            strError = "";

            try
            {
                foreach (ValoriCorpoDocumento corpo in ValoriCorpo)
                {
                    // A field is used as a lookup key only if it has a non-zero CodCampo, is
                    // flagged ChiavePrimaria and holds a non-empty value. Other fields are
                    // skipped.
                    if (corpo.CorpoCat.CodCampo != 0 &&
                        corpo.CorpoCat.ChiavePrimaria &&
                        !string.IsNullOrEmpty(corpo.Valore))
                     {
                        // The base table is loaded by its code before querying, so GetTabellaBase
                        // works on the table the key field points to.
                        ClsTabellaBase tabelle = new ClsTabellaBase(corpo.CorpoCat.CodTabella);
                        tabelle.ValorizzaClasseTabellaByCodice(corpo.CorpoCat.CodTabella);

                        CorpoTabellaBase cmpTabBase = new CorpoTabellaBase();
                        // The key field's definition supplies the column name and the type letter
                        // for the equality filter.
                        cmpTabBase = ClsTabellaBase.GetByCodTabellaCodCampo(corpo.CorpoCat.CodTabella, corpo.CorpoCat.CodCampo);

                        List<ClsFiltroGenerico> lstFiltri  = new List<ClsFiltroGenerico>();
                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.NomeFiltro = cmpTabBase.Nome;
                        filtro.Operatore = "=";
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(cmpTabBase.Tipo);
                        filtro.Valore = corpo.Valore;
                        lstFiltri.Add(filtro);

                        // The query is run only with the single equality filter on the key column.
                        DataTable risTabella = tabelle.GetTabellaBase(false, lstFiltri, " AND ");


                        // When no row matches, the dependent fields are left unchanged rather than
                        // cleared.
                        if (risTabella != null && risTabella.Rows.Count > 0)
                        {
                            foreach (ValoriCorpoDocumento altro in ValoriCorpo)
                            {
                                // Only non-key fields of the same base table and the same
                                // CodGruppo are filled. This lets two groups that use the same
                                // table be looked up independently.
                                if (altro.CorpoCat.CodTabella == corpo.CorpoCat.CodTabella && altro.CorpoCat.CodGruppo == corpo.CorpoCat.CodGruppo && !altro.CorpoCat.ChiavePrimaria)
                                {
                                    CorpoTabellaBase campoBase = CorpoTabellaBase.GetByPK(altro.CorpoCat.CodTabella.Value, Convert.ToInt32(altro.CorpoCat.CodCampo));
                                    // Only the first matching row is used. The column is found by
                                    // the base-table field name, and an empty DBNull cell becomes
                                    // an empty string.
                                    altro.Valore = risTabella.Rows[0][campoBase.Nome].ToString();
                                }
                            }
                        }

                    }
                }



                return true;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }

        }
        /// <summary>
        /// Metodo per aggiornare gli attributi di un documento in base alla mappatura configurata nella gestione SDK (metodo vecchio con mappatura su categoria)
        /// </summary>
        /// <param name="strError">Restituisce un eventuale messaggio d'errore</param>
        /// <returns>True se l'inserimento è stato completato correttamente</returns>
        public bool AggiornaAtributiDaMappatura(out string strError)
        {
            // The parameterless form passes an empty object code, which only matters on the
            // management-system path.
            return AggiornaAtributiDaMappatura("", out strError);
        }

        /// <summary>
        /// Metodo per aggiornare gli attributi di un documento in base alla mappatura configurata nella gestione SDK
        /// </summary>
        /// <param name="strError">Restituisce un eventuale messaggio d'errore</param>
        /// <returns>True se l'inserimento è stato completato correttamente</returns>
        public bool AggiornaAtributiDaMappatura(string CodOggettoBus, out string strError)
        {
            // BusSalvataggio must already be set, usually by ControllaMappatura. FromXml decides
            // which mapping source fills the fields.
            if (BusSalvataggio.FromXml)
                return AggiornaAtributiDaMappaturaXML(out strError);
            else
                return AggiornaAtributiDaMappaturaGestionale(CodOggettoBus, out strError);
        }


        /// <summary>
        /// Turns the XML field/value pairs held in BusSalvataggio into a dictionary from category
        /// field number to value, then applies it with AggiornaAttributi.
        /// </summary>
        public bool AggiornaAtributiDaMappaturaXML(out string strError)
        {
            try
            {
                strError = "";
                Dictionary<int, string> elencoValori = new Dictionary<int, string>();
                foreach (KeyValuePair<string, string> elem in BusSalvataggio.ListCampiCategoriaValore)
                {
                    // The mapping is found by object code, object type, this document's category
                    // and the XML field name. Pairs with no mapping, or whose mapping has no
                    // category field, are ignored.
                    ClsXMLGestLinkOggettiCategorieCorpo mappaturaCorpo = ClsXMLGestLinkOggettiCategorieCorpo.GetCorpo(BusSalvataggio.CodiceOggetto, BusSalvataggio.TipoOggetto, idCategoria, elem.Key);
                    if (mappaturaCorpo != null)
                    {
                        if (mappaturaCorpo.CodCampoCategoria.HasValue)
                        {
                            // If two XML fields map to the same category field, Dictionary.Add
                            // throws and the method returns false with that exception's message.
                            elencoValori.Add(mappaturaCorpo.CodCampoCategoria.Value, elem.Value);
                        }
                    }
                }
                AggiornaAttributi(elencoValori);
                return true;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Writes each mapped value into every field whose NumCampo equals the dictionary key. This
        /// version, used by the XML path, reformats dates and does no base-table lookup.
        /// </summary>
        private void AggiornaAttributi(Dictionary<int, string> elencoValori)
        {
            //gestione campi di testata //
            foreach (KeyValuePair<int, string> keyPair in elencoValori)
            {
                foreach (ValoriCorpoDocumento valore in ValoriCorpo)
                {
                    if (valore.CorpoCat.NumCampo.Value == keyPair.Key)
                    {
                        valore.Valore = keyPair.Value;

                        // Se l'importo è una data, controllo la lunghezza consentita prendendo i valori più a sinistra parizialmente e altrimenti con la data a 10 caratteri
                        if (valore.CorpoCat.Tipo.Equals("D"))
                        {
                            // The allowed date length is 10 unless the field defines Lunghezza.
                            // For example, a 19-character timestamp with no Lunghezza set keeps
                            // only its first 10 characters.
                            short lunghezzaConsentita = 10;
                            if (valore.CorpoCat.Lunghezza.HasValue)
                                lunghezzaConsentita = (short)valore.CorpoCat.Lunghezza;

                            if (keyPair.Value.ToString().Length > lunghezzaConsentita)
                                valore.Valore = keyPair.Value.ToString().Substring(0, lunghezzaConsentita);
                            else
                            {
                                valore.Valore = keyPair.Value.ToString();
                                // Forzo formato breve data
                                DateTime outD = new DateTime();
                                // A value that fits the length is parsed and rewritten as a short
                                // date in the current culture. If parsing fails, the text is kept
                                // as it was.
                                if (DateTime.TryParse(valore.Valore, out outD))
                                    valore.Valore = outD.ToShortDateString();
                            }
                        }

                        // An empty result gets the field default for every type except "A". An
                        // empty "A" field gets the default only when it is mandatory.
                        if (string.IsNullOrEmpty(valore.Valore) && !valore.CorpoCat.Tipo.Equals("A"))
                            valore.Valore = valore.CorpoCat.ValDefault;
                        else if (string.IsNullOrEmpty(valore.Valore) && valore.CorpoCat.Obbligatorio)
                            valore.Valore = valore.CorpoCat.ValDefault;
                    }
                }
            }

        }

        /// <summary>
        /// Metodo per aggiornare gli attributi di un documento in base alla mappatura configurata nella gestione SDK (metodo vecchio con mappatura su categoria)
        /// </summary>
        /// <param name="strError">Restituisce un eventuale messaggio d'errore</param>
        /// <returns>True se l'inserimento è stato completato correttamente</returns>
        public bool AggiornaAtributiDaMappaturaGestionale(string CodOggettoBus, out string strError)
        {
            // progressivoTipo, serie, registro and tabellaBus come from the check below and are
            // then used by the field association.
            strError = "";
            int progressivoTipo;
            string serie, registro, tabellaBus;
            string err = "";
            // If the check fails with an empty err, no tipologia was found and strError stays
            // empty. A non-empty err is wrapped in ErrMappaturaGestionale.
            if (VerificaEsistenzaCampiAssociazione(out progressivoTipo, out serie, out registro, out tabellaBus, out err))
            {
                if (AssociaCampi(tabellaBus, progressivoTipo, serie, registro, CodOggettoBus))
                    return true;
            }
            else
                if (err != string.Empty)
                    strError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrMappaturaGestionale, new string[] { err });

            // Reached when the check fails or AssociaCampi reports an error. In the second case
            // strError stays empty, because AssociaCampi reports through GestoreMessaggi instead.
            return false;
        }

        /// <summary>
        /// Metodo per la verifica che l'associazione tra i campi del documento SDK e quelli della categoria è corretta
        /// </summary>
        /// <param name="progressivoTipo">Progressivo Tipo SDK</param>
        /// <param name="serie">Serie SDK</param>
        /// <param name="registro">Registro SDK</param>
        /// <param name="tabellaBus">Nome della tabella in cui sono contenuti i campi del documento SDK</param>
        /// <param name="err">Errore sollevato</param>
        /// <returns>True se la verifica è andata a buon fine, false altrimenti</returns>
        private bool VerificaEsistenzaCampiAssociazione(out int progressivoTipo, out string serie, out string registro, out string tabellaBus, out string err)
        {
            bool ret = true;
            serie = string.Empty;
            registro = string.Empty;
            tabellaBus = string.Empty;

            // The object tipologia for this document's category also fills serie and registro. A
            // result of 0 means nothing is configured.
            progressivoTipo = BusSalvataggio.TrovaProgressivoTipologiaOggetto((int)IdCategoria, out serie, out registro);

            if (progressivoTipo == 0)
            {
                // An empty err here lets the caller tell "no mapping configured" apart from a
                // mapping that is configured but invalid.
                err = "";
                return false;
            }


            // From this point err always starts with a description of the tipologia, serie and
            // registro. It collects one line per later problem and is used by the caller only when
            // the method returns false.
            err = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrInfoTipologiaOggetto, new string[] { progressivoTipo.ToString(), serie, registro }); ;
            // The remaining checks do not stop at the first failure, so a single message can list
            // a missing table, a missing main object and invalid associations together.
            tabellaBus = BusSalvataggio.GetTabellaGestionalePerRecuperoDati((int)IdCategoria, progressivoTipo, serie, registro);
            if (tabellaBus == string.Empty)
            {
                err += Environment.NewLine + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrTabellaBusNonTrovata, new string[] { }); ;
                ret = false;
            }

            bool bPrincipaleTrovato = false;
            // At least one entry of ListaInfoSalvataggio must be flagged bPrincipale; otherwise
            // the check fails.
            foreach (ClsInfoSalvataggio infoSalvataggio in BusSalvataggio.ListaInfoSalvataggio)
            {
                if (infoSalvataggio.bPrincipale)
                {
                    bPrincipaleTrovato = true;
                }
            }

            if (!bPrincipaleTrovato)
            {
                err += Environment.NewLine + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrOggettoPrincipaleNonTrovato, new string[] { });
                ret = false;
            }

            // The table name is added to err even when it is empty, so the message shows which
            // table was used.
            err += Environment.NewLine + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrInfoTabellaBus, new string[] { tabellaBus });

            // This runs even if tabellaBus is empty, and its failure adds one more line to err.
            if (!BusSalvataggio.ControllaCampiAssociazioneBusinessBusinessFile((int)IdCategoria, progressivoTipo, serie, registro, tabellaBus))
            {
                err += Environment.NewLine + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrCampiAssociazioneNonValidi, new string[] { });
                ret = false;
            }

            return ret;
        }
        /// <summary>
        /// Metodo per la verifica la mappatura configurata tra i campi del documento e quelli della categoria
        /// </summary>
        /// <param name="busSalvataggioSDK">Oggetto infoBus</param>
        /// <param name="bCategoria"> Tratta della registrazione di categoria (false se fascicolo)</param>
        /// <param name="strError">Restituisce un eventuale messaggio di errore</param>
        /// <returns>True se la mappatura è corretta, false altrimenti</returns>
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, out string strError)
        {
            // Defaults to showing the "no mapping" error and to a non-bulk archiving.
            return ControllaMappatura(busSalvataggioSDK, bCategoria, true, false, out strError);
        }
        /// <summary>
        /// Metodo per la verifica la mappatura configurata tra i campi del documento e quelli della categoria
        /// </summary>
        /// <param name="busSalvataggioSDK">Oggetto infoBus</param>
        /// <param name="bCategoria"> Tratta della registrazione di categoria (false se fascicolo)</param>
        /// <param name="bVisNoMappatura">Vidualizza gli errori riguardanti il censimento categoria / Tipo / Registro / Serie non trovato quando non è possibile archiviare</param>
        /// <param name="strError">Restituisce un eventuale messaggio di errore</param>
        /// <returns>True se la mappatura è corretta, false altrimenti</returns>
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, bool bVisNoMappatura, out string strError)
        {
            return ControllaMappatura(busSalvataggioSDK, bCategoria, bVisNoMappatura, false, out strError);
        }
        /// <summary>
        /// Metodo per la verifica la mappatura configurata tra i campi del documento e quelli della categoria
        /// </summary>
        /// <param name="busSalvataggioSDK">Oggetto infoBus</param>
        /// <param name="bCategoria"> Tratta della registrazione di categoria (false se fascicolo)</param>
        /// <param name="bVisNoMappatura">Vidualizza gli errori riguardanti il censimento categoria / Tipo / Registro / Serie non trovato quando non è possibile archiviare</param>
        /// <param name="barchiviazioneMassiva">Indica se l'inserimento è di tipo massivo (da procedura di archiviazione rispetto a tab priorotizzazioni ecc..)</param>
        /// <param name="strError">Restituisce un eventuale messaggio di errore</param>
        /// <returns>True se la mappatura è corretta, false altrimenti</returns>
        public bool ControllaMappatura(ClsInfoBus busSalvataggioSDK, bool bCategoria, bool bVisNoMappatura, bool barchiviazioneMassiva, out string strError)
        {
            // metodo and chiamante are computed here, but none of the shown code in this method
            // reads them.
            string metodo = "ControlloEsistenzaCategoria";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);

            strError = string.Empty;
            bool ret = true;

            try
            {
                // BusSalvataggio is replaced by a new object, not updated. Only Registro, Serie,
                // TipoOggetto and Provenienza are copied from the SDK object before the checks,
                // and serie and registro may be overwritten below.
                BusSalvataggio = new ClsInfoBus();
                _BusSalvataggio.Registro = busSalvataggioSDK.Registro;
                _BusSalvataggio.Serie = busSalvataggioSDK.Serie;
                _BusSalvataggio.TipoOggetto = busSalvataggioSDK.TipoOggetto;
                _BusSalvataggio.Provenienza = busSalvataggioSDK.Provenienza;

                // The preliminary checks run only when the SDK object carries save information. A
                // null list skips them.
                if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                {
                    if (!ControlliPreliminariSDK(busSalvataggioSDK.ListaInfoSalvataggio, out strError))
                        return false;
                }

                if (bCategoria)
                {
                    string serie = string.Empty;
                    string registro = string.Empty;
                    // Only whether this list is empty is checked here. The serie and registro it
                    // returns through its out values replace the copied ones when categories are
                    // found.
                    List<int> lstCategorieInseribili = busSalvataggioSDK.GetCategorieArchiviazione(out serie, out registro, false, false, false, null, barchiviazioneMassiva);

                    if (lstCategorieInseribili == null || lstCategorieInseribili.Count == 0)
                    {
                        // With bVisNoMappatura false, the method returns false silently and
                        // strError stays empty.
                        if (bVisNoMappatura)
                        {
                            ClsBusOggetti gestionale = ClsBusOggetti.GetByPK(busSalvataggioSDK.CodiceOggetto);
                            string messaggio = string.Empty;
                            // The description is built only when the management-system object is
                            // found. Otherwise the message parameter is empty.
                            if (gestionale != null)
                                messaggio = gestionale.Descrizione + " Tipo: '" + busSalvataggioSDK.TipoOggetto + "' - serie: '" + busSalvataggioSDK.Serie + "' - registro: '" + busSalvataggioSDK.Registro + "'";

                            strError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrMappaturaNonTrovata, new string[] { messaggio });
                            // Besides strError, a general "archiving not allowed" error is added
                            // to the message manager.
                            GestoreMessaggi.ClsGestioneMessaggi.AddErrore("", Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrArchiviazioneNonConsentita, new string[] { }));
                        }


                        return false;
                    } BusSalvataggio.Serie = serie;
                    BusSalvataggio.Registro = registro;

                }
                return ret;
            }
            catch (Exception ex)
            {
                strError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Every ListaInfoSalvataggio entry needs at least one field value, and one entry must be
        /// the main object. Only if both hold are the field names checked against the known key
        /// fields.
        /// </summary>
        private bool ControlliPreliminariSDK(List<ClsInfoSalvataggio> ListaInfoSalvataggio, out string msgError)
        {
            msgError = string.Empty;
            bool bPrincipaleTrovato = false;
            bool archiviazioneOk = true;
            foreach (ClsInfoSalvataggio infoSalvataggio in ListaInfoSalvataggio)
            {
                if (infoSalvataggio.ListCampiValore.Count < 1)
                {
                    // For several entries without values the message is assigned rather than
                    // appended, so it appears once.
                    msgError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrCampiValoreMancanti, new string[] { });
                    archiviazioneOk = false;
                }
                if (infoSalvataggio.bPrincipale)
                {
                    bPrincipaleTrovato = true;
                }
            }

            if (!bPrincipaleTrovato)
            {
                archiviazioneOk = false;
                msgError += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrOggettoPrincipaleMancante, new string[] { });
            }

            if (archiviazioneOk)
            {
                // When it runs, this replaces msgError. That is harmless because msgError is still
                // empty whenever archiviazioneOk is true.
                archiviazioneOk = VerificaEsistenzaCampiChiaveOggettoPrincipale(ListaInfoSalvataggio, out msgError);
            }

            return archiviazioneOk;
        }

        private bool VerificaEsistenzaCampiChiaveOggettoPrincipale(List<ClsInfoSalvataggio> ListaInfoSalvataggio, out string msgError)
        {

            bool retVal = true;
            msgError = string.Empty;
            List<string> listaErroriCampiMancanti = new List<string>();

            // A fresh ClsInfoBus is used only for its ChekCampo test of field names. No state from
            // BusSalvataggio is involved.
            ClsInfoBus campiChiave = new ClsInfoBus();

            foreach (ClsInfoSalvataggio infoSalvataggio in ListaInfoSalvataggio)
            {

                // Every field name of every entry is checked, not only those of the main object. A
                // name missing in several entries is listed once, so missing keys "A", "B", "A"
                // give "A,B".
                foreach (string key in infoSalvataggio.ListCampiValore.Keys)
                {
                    if (!campiChiave.ChekCampo(key))
                    {
                        if (!listaErroriCampiMancanti.Contains(key))
                            listaErroriCampiMancanti.Add(key);
                        retVal = false;
                    }
                }

            }
            if (!retVal)
            {
                string mancanti = string.Join(",", listaErroriCampiMancanti.ToArray());
                msgError += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrCampiChiaveMancanti, new string[] { mancanti });
            }

            return retVal;
        }

        /// <summary>
        /// Metodo per l'assoociazione dei campi del documento SDK con quelli della categoria da associare
        /// </summary>
        /// <param name="tabellaBus">Nome tabella GEST_IDX_codBus in cui sono contenute le informazioni sulla mappatura</param>
        /// <param name="progressivoTipo"> Progressivo Tipo SDK</param>
        /// <param name="serie">Serie SDK</param>
        /// <param name="registro">Registro SDK</param> 
        /// <returns>True se l'associazione è avvenuta correttamente</returns>
        private bool AssociaCampi(string tabellaBus, int progressivoTipo, string serie, string registro, string codOggettoBus)
        {
            // chiamante identifies this method when an error is raised to GestoreMessaggi below.
            string metodo = "AssociaCampi";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            bool ret = true;

            try
            {
                // The mapping dictionary is built from the management-system table for this
                // category, tipologia, serie, registro, object code and document id, then written
                // into the fields.
                Dictionary<int, string> elencoValori = BusSalvataggio.GetAssociazioneCampi(tabellaBus, (int)idCategoria, progressivoTipo, serie, registro, codOggettoBus, (int)idDocumento);
                //gestione campi di testata //
                AggionacampiValori(elencoValori);

            }
            catch (Exception ex)
            {
                ret = false;
                // The failure is reported through GestoreMessaggi, not through an out string,
                // which is why AggiornaAtributiDaMappaturaGestionale leaves strError empty in this
                // case.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.Message, Utility.ClsStrutture.enumTipoErrore.Generico);
            }
            return ret;
        }

        /// <summary>
        /// Writes each mapped value into every field whose NumCampo equals the key. Dates are cut
        /// to their allowed length, primary-key fields trigger a base-table lookup, text fields are
        /// cut to Lunghezza, and empty fields get defaults.
        /// </summary>
        private void AggionacampiValori(Dictionary<int, string> elencoValori)
        {
            //gestione campi di testata //
            foreach (KeyValuePair<int, string> keyPair in elencoValori)
            {
                foreach (ValoriCorpoDocumento valore in ValoriCorpo)
                {
                    if (valore.CorpoCat.NumCampo.Value == keyPair.Key)
                    {
                        valore.Valore = keyPair.Value;

                        // Se l'importo è una data, controllo la lunghezza consentita prendendo i valori più a sinistra parizialmente e altrimenti con la data a 10 caratteri
                        if (valore.CorpoCat.Tipo.Equals("D"))
                        {
                            // Unlike the XML routine, a date that fits the length is stored as
                            // given, with no parsing or reformatting.
                            short lunghezzaConsentita = 10;
                            if (valore.CorpoCat.Lunghezza.HasValue)
                                lunghezzaConsentita = (short)valore.CorpoCat.Lunghezza;

                            if (keyPair.Value.ToString().Length > lunghezzaConsentita)
                                valore.Valore = keyPair.Value.ToString().Substring(0, lunghezzaConsentita);
                            else
                                valore.Valore = keyPair.Value.ToString();
                        }

                        // The lookup uses the value before the "A" truncation below. It may fill
                        // other fields of the same table, and a later pair in the loop that
                        // targets one of those fields overwrites it again.
                        if (valore.CorpoCat.ChiavePrimaria)
                            AggiornaCampiDaTabellaBase(valore.CorpoCat.CodTabella.Value, valore.CorpoCat.CodCampo.Value, valore.Valore, valore.CorpoCat.Tipo);

                        if (valore.CorpoCat.Tipo.Equals("A"))
                        {
                            // A text field is cut only when Lunghezza is defined. For example,
                            // with Lunghezza 5, "ABCDEFG" becomes "ABCDE".
                            short lunghezzaConsentita = 0;
                            if (valore.CorpoCat.Lunghezza.HasValue)
                            {
                                lunghezzaConsentita = (short)valore.CorpoCat.Lunghezza;
                                if (keyPair.Value.ToString().Length > lunghezzaConsentita)
                                    valore.Valore = keyPair.Value.ToString().Substring(0, lunghezzaConsentita);

                            }
                        }


                        // Same default rule as AggiornaAttributi: an empty non-"A" field always
                        // takes ValDefault, and an empty "A" field takes it only when it is
                        // mandatory.
                        if (string.IsNullOrEmpty(valore.Valore) && !valore.CorpoCat.Tipo.Equals("A"))
                            valore.Valore = valore.CorpoCat.ValDefault;
                        else if (string.IsNullOrEmpty(valore.Valore) && valore.CorpoCat.Obbligatorio)
                            valore.Valore = valore.CorpoCat.ValDefault;
                    }
                }
            }

        }



        /// <summary>
        /// Given a key column and value, this refreshes the base table for that value and copies
        /// the first matching row into the document's other fields of the same table. Any exception
        /// is swallowed, so a failed lookup leaves the fields unchanged and reports nothing.
        /// </summary>
        public void AggiornaCampiDaTabellaBase(int codTabella, int codCampo, string filtroValore, string tipo)
        {
            string metodo = "AggiornaCampiDaTabellaBase";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, metodo);
            try
            {
                ClsTabellaBase tabBase = new ClsTabellaBase(codTabella);
                tabBase.ValorizzaClasseTabellaByCodice(codTabella);
                string nomeCampo = CorpoTabellaBase.GetNomeCampoByCodiceTabellaCodiceCampo(codTabella, codCampo);

                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                filtro.NomeFiltro = nomeCampo;
                filtro.Operatore = "=";
                // The filter type comes from the document field's type letter passed in by the
                // caller, not from the base-table column definition.
                filtro.Tipo = Tipo.GetTipoGenericByLettera(tipo);
                filtro.Valore = filtroValore;
                lstFiltri.Add(filtro);

                string oError = string.Empty;

                // The base table is aligned with the management system for this value before it is
                // read, so the query below sees the refreshed row. Any error message returned here
                // is not checked.
                tabBase.AllineaGestionale(filtroValore, false, out oError);


                DataTable risTabellaBase = tabBase.GetTabellaBase(false, lstFiltri, " AND ");
                string descrizione = tabBase.TestataTB.Descrizione;
                // Every field of the same table is filled except the key field itself, whatever
                // its group. A field whose column is missing from the result, or for which no row
                // matched, is left unchanged.
                foreach (ValoriCorpoDocumento cmp in ValoriCorpo)
                {
                    if (cmp.CorpoCat.CodTabella == codTabella && cmp.CorpoCat.CodCampo.Value != codCampo)
                    {
                        nomeCampo = CorpoTabellaBase.GetNomeCampoByCodiceTabellaCodiceCampo(codTabella, cmp.CorpoCat.CodCampo.Value);
                        // The column value "01/01/1800 00:00:00" is replaced by today's short
                        // date, and any other value is copied as text.
                        if (risTabellaBase != null && risTabellaBase.Rows.Count > 0 && risTabellaBase.Columns.Contains(nomeCampo))
                            if (risTabellaBase.Rows[0][nomeCampo].ToString() == "01/01/1800 00:00:00")
                                cmp.Valore = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();
                            else
                                cmp.Valore = risTabellaBase.Rows[0][nomeCampo].ToString();
                    }
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Copies a category's files, chosen by filters, into PathDestinazione under their own file
        /// names. On return ListaPathFile holds only the names that were copied.
        /// </summary>
        public static bool GetFileByCategoriaInPath(string login, string codDitta, string strAziendaBus, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string PathDestinazione, bool bTutti, bool bPrimo, out List<string> ListaPathFile, ref string msgErrore)
        {
            ListaPathFile = new List<string>();
            List<string> ListaPathFileAux = new List<string>();
            try
            {
                List<Documento> listaFiles = new List<Documento>();
                // If the query returns false, the method still returns true with an empty list.
                if (DB.EntityDinamica.GetPathFileByCategoria(login, codDitta, strAziendaBus, idCategoria, lstFiltri, bTutti, bPrimo, out listaFiles))
                {
                    ListaPathFile = listaFiles.Select(x => x.nomeFile).ToList();
                    foreach (string ff in ListaPathFile)
                    {
                        string pathFileRealeOrigine = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(ff, false);
                        string pathPathFileTemp = System.IO.Path.GetFileName(ff);
                        string pathFileRealeDestinazionne = System.IO.Path.Combine(PathDestinazione, pathPathFileTemp);

                        try
                        {
                            // An existing destination file is set to normal attributes before it
                            // is deleted, so a read-only copy can be replaced. Failures here are
                            // ignored and show up as a copy error instead.
                            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileRealeDestinazionne, false))
                            {
                                GestoreFiles.ClsGestoreFiles.SetAttributesNormal(pathFileRealeDestinazionne, false);
                                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileRealeDestinazionne, false);
                            }
                        }
                        catch (Exception) { }

                        try
                        {
                            // The copy is made under the ImpGestFile impersonation. A failure for
                            // one file is added to msgErrore and the loop goes on with the next
                            // file.
                            GestoreFiles.ClsGestoreFiles.CopiaFile(pathFileRealeOrigine, pathFileRealeDestinazionne, TipoImpersonator.ImpGestFile);
                            ListaPathFileAux.Add(pathPathFileTemp);
                        }
                        catch (Exception ex)
                        {
                            msgErrore += System.Environment.NewLine + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ErrCopiaFile, new string[] { pathFileRealeOrigine, pathFileRealeDestinazionne, ex.ToString() });
                        }
                    }
                    // Replaces the full list of source names with the names that were actually
                    // copied, so the caller can tell which files are present.
                    ListaPathFile = ListaPathFileAux;
                }
                // The return value is true even when some copies failed. Callers must check
                // msgErrore, which is only appended to.
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.Message + "/n" + ex.StackTrace;
                return false;
            }
        }
        /// <summary>
        /// Metodo per il recupero in un file Zip dei file dei documenti di una categoria
        /// </summary>
        /// <param name="idCategoria">Id categoria che contiene i documenti</param>
        /// <param name="pathZip">Percorso file Zip su cui copiare il documento</param>
        /// <param name="msgErrore">Restituisce un'eventuale messaggio d'errore</param>
        /// <returns>True se la copia è avvenuta correttamente, false altrimenti</returns>
        public static bool GetFileByCategoria(string login, string codDitta, string strAziendaBus, int idCategoria, List<ClsFiltroGenerico> lstFiltri, string pathZip, bool bTutti, bool bPrimo, out List<string> ListaPathFile, ref string msgErrore)
        {
            // Puts a category's files, chosen by filters, into one zip at pathZip, replacing any
            // zip already there.
            ListaPathFile = new List<string>();
            try
            {
                List<Documento> listaFiles = new List<Documento>();
                if (DB.EntityDinamica.GetPathFileByCategoria(login, codDitta, strAziendaBus, idCategoria, lstFiltri, bTutti, bPrimo, out listaFiles))
                {
                    if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathZip, false))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteFile(pathZip, false);
                    }
                    
                    // Unlike the folder variant, the returned list holds the stored file names
                    // from the query, whether or not each file ends up in the zip.
                    ListaPathFile = listaFiles.Select(x => x.nomeFile).ToList();

                    bool first = true;
                    foreach (Documento file in listaFiles)
                    {
                        string pathAssoluto = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(file.nomeFile, false);
                        // The first file creates the zip through ClsZip.ComprimiFile with its
                        // category and document id. If that fails, the method returns false with
                        // the files after it not added.
                        if (first)
                        {
                            if (!ClsZip.ComprimiFile(pathAssoluto, "", pathZip, idCategoria, file.idDocumento, ref msgErrore))
                            {
                                return false;
                            }
                            first = false;
                        }
                        else
                        {
                            // Each later file reopens the package and adds one part. Disposing the
                            // package at the end of the using block writes the part before the
                            // next iteration.
                            using (System.IO.Packaging.Package package = System.IO.Packaging.Package.Open(pathZip, System.IO.FileMode.OpenOrCreate))
                            {


                                // The part is named after the bare file name, so two files with
                                // the same name collide.
                                Uri uri = System.IO.Packaging.PackUriHelper.CreatePartUri(new Uri(System.IO.Path.GetFileName(pathAssoluto), UriKind.Relative));


                                // A part with the same name is deleted first, so a later file with
                                // a duplicate name replaces the earlier one in the zip.
                                if (package.PartExists(uri))
                                {
                                    package.DeletePart(uri);
                                }

                                // The part gets an empty content type and normal compression.
                                System.IO.Packaging.PackagePart packagepart = package.CreatePart(uri, string.Empty, System.IO.Packaging.CompressionOption.Normal);

                                using (System.IO.FileStream fileStream = new System.IO.FileStream(pathAssoluto, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                                {
                                    using (System.IO.Stream destinationStream = packagepart.GetStream())
                                    {
                                        ClsZip.CopyStream(fileStream, destinationStream);
                                    }
                                }
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                msgErrore = ex.Message + "/n" + ex.StackTrace;
                return false;
            }
        }

        /// <summary>
        /// Returns a dictionary from IdCampo to PathFile for the records of a category that belong
        /// to the current company and have the given barcode. It returns null when the category
        /// cannot be loaded or any exception occurs.
        /// </summary>
        public static Dictionary<int, string> GetListaIdDocumentiNomeFileByBarcode(int _idCategoria, string _barcode, object senderPerGestore)
        {
            Dictionary<int, string> mrt = new Dictionary<int, string>();
            try
            {
                ClsCategoria categoria = new ClsCategoria(senderPerGestore);
                if (!categoria.ValorizzaClasseCategoriaByCodice(_idCategoria))
                    return null;
                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                ClsFiltroGenerico fltro = new ClsFiltroGenerico();
                // The column names are looked up through the category definition, so the filters
                // use the category's own field names and type letters.
                CorpoCategoria campoDitta = categoria.GetCorpoByNomeColonna("CodiceDitta");
                fltro.NomeFiltro = campoDitta.Nome;
                fltro.Tipo = Tipo.GetTipoGenericByLettera(campoDitta.Tipo);
                fltro.Operatore = "=";
                fltro.Valore = ClsFramework.CodiceDitta;
                lstFiltri.Add(fltro);

                ClsFiltroGenerico fltro1 = new ClsFiltroGenerico();
                CorpoCategoria corpoBarcode = categoria.GetCorpoByNomeColonna("BarcodeNTSP");
                fltro1.Tipo = Tipo.GetTipoGenericByLettera(corpoBarcode.Tipo);
                fltro1.NomeFiltro = corpoBarcode.Nome;
                fltro1.Operatore = "=";
                fltro1.Valore = _barcode;
                lstFiltri.Add(fltro1);

                // The two filters are combined with AND.
                DataTable tabella = categoria.GetRecordCategoria(false, 0, lstFiltri, " AND ", null, string.Empty);






                // A null table gives an empty dictionary rather than null.
                if (tabella != null)
                {
                    CorpoCategoria corpoCampoPathFile = categoria.GetCorpoByNomeColonna("PathFile");
                    CorpoCategoria corpoCampoIdCampo = categoria.GetCorpoByNomeColonna("IdCampo");
                    for (int i = 0; i < tabella.Rows.Count; i++)
                    {
                        // IdCampo is converted to int. A non-numeric id or two rows with the same
                        // id throws, and the whole result becomes null.
                        mrt.Add(Convert.ToInt32(tabella.Rows[i][corpoCampoIdCampo.Nome].ToString()), tabella.Rows[i][corpoCampoPathFile.Nome].ToString());
                    }
                }
            }
            catch (Exception)
            {
                mrt = null;
            }
            return mrt;
        }


        #region Rimozione da fascicolo
        /// <summary>
        /// Removes this document's link from the given fascicolo after the fascicolo passes its
        /// checks. It returns true also when no link existed.
        /// </summary>
        public bool EliminaDaFascicolo(int CodFascicolo)
        {
            try
            {
                // Set by IsModificabile to mark a fascicolo that cannot be changed from here. That
                // case is rejected with ErrFascicoloEstero.
                bool bEstero = false;

                //Controlli di integritì del fascicolo
                if (!TestaFascicolo.IsModificabile(CodFascicolo, out bEstero))
                    return false;

                if (bEstero)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", Utility.clsErrori.enumTipoErrore.ErrFascicoloEstero, Utility.ClsStrutture.enumTipoErrore.Generico, new string[] { });
                    return false;
                }

                // Administrators skip the write-permission check. Any other login must have write
                // permission on the fascicolo.
                if (!GestoreFramework.ClsFramework.IsAmministratore && !DB.Fascicoli_Testa.IsPermessoUtenteScrittura(CodFascicolo, GestoreFramework.ClsFramework.Login))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", "", Utility.clsErrori.enumTipoErrore.ErrPermessiRimozioneFascicolo, Utility.ClsStrutture.enumTipoErrore.Generico, new string[] { });
                    return false;
                }


                // The link row is found by fascicolo, category and document. If it is missing
                // there is nothing to delete and the method still succeeds.
                CorpoFascicolo corpo = CorpoFascicolo.GetByPkFascicolo(CodFascicolo, idCategoria, idDocumento);
                if (corpo != null)
                    corpo.Delete();

                return true;
            }
            catch (Exception)
            {
                // Any exception, including one from the delete, returns false without a message.
                return false;
            }
        }
        #endregion Elimina da Fascicolo







    }
}
