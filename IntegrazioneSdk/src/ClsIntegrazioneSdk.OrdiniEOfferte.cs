/*
 * Builds the lists of keys that tell the document manager which records a file belongs to, for
 * orders, order rows, warehouse documents and CRM offers, and exposes the public entry points that
 * use them. Each public filing method does the same steps in order. It initialises the session
 * with InitFunzioniGestione and fills a ClsBusSalvataggio with the caller's business user,
 * company, firm and an object code. One of the private *_CreazioneChiaviSalvataggio methods then
 * attaches a list of ClsInfoSalvataggio entries, and the result goes to a fresh ClsIntegrazioneSdk
 * for automatic filing or indexing. In every list the first entry, marked bPrincipale, is the
 * header or row itself, and later entries link the customer, articles, job orders, leads, parent
 * offer or accounting entry when present. The BFile methods form a separate flow: a license and
 * login check, then listings of firms and document categories, with errors gathered through the
 * shared ClsGestioneMessaggi list.
 */
#define NotUse_ClsStampaRidotta
#define NotUse_ClsStampaUniformeRapida

using System;
using System.IO;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Utility;
using PelvoVia;
using GestoreFramework;
using GestoreMessaggi;
using GestoreFiles;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Ordini

        /// <summary>
        /// Files an order header and then each of its rows in the document manager. Returns false
        /// only when session init fails, the header keys cannot be built or an exception is thrown.
        /// The outcome of each automatic filing is not checked, so true can come back with Errore
        /// holding the message of the last check or filing call. Each row gets its own
        /// ClsBusSalvataggio with object code ORDINI_RIGHE.
        /// </summary>
        public bool SDK_Gestione_OrdiniFascicolazione(string UtenteBUS, string AziendaBus, string DittaBUS, string utente,
            string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, out string Errore)
        {
            Errore = "";
            try
            {
                // Prepares the SDK functions for this user and firm; on failure its message is
                // returned unchanged.
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // fascicoloazione Testata Ordine
                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                // ORDINI marks the header filing, while the row loop below uses ORDINI_RIGHE;
                // Registro is set to "*" both here and for every row.
                informazioniSalvataggio.CodiceOggetto = "ORDINI";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.APPLICAZIONE;
                // Sets the shared business company before the keys are built;
                // Ordini_CreazioneChiaviSalvataggio sets it again to the same value before reading
                // articles.
                ClsFramework.AziendaBusiness = AziendaBus;
                // Fills ListaInfoSalvataggio with the header key, the customer and the distinct
                // articles and job orders of the order; a false result here stops the whole method
                // before any filing.
                if (!Ordini_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, ref informazioniSalvataggio))
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio dell' ordine";
                    return false;
                }
                // A separate ClsIntegrazioneSdk instance performs the filing, and the same
                // instance is reused for every row below.
                ClsIntegrazioneSdk SdkFunzioni = new ClsIntegrazioneSdk();
                // Filing runs only when the check allows it; a refusal is not treated as an error
                // and the method carries on to the rows with Errore holding the check's message.
                if (SdkFunzioni.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                {
                    SdkFunzioni.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                }

                // Fascicolazione RIGHE ORDINE
                ClsMovord ord = new ClsMovord();
                DataTable righeOrdine = null;
                // Rows are read with DittaBUS as the firm, not codDitta. If the read fails or
                // yields no table, no rows are filed and the method still returns true.
                bool bEsito = ord.Ordini_Righe(DittaBUS, tipoOggetto, anno, serie, numeroOrdine, out righeOrdine, out Errore);
                if (bEsito && righeOrdine != null)
                {
                    foreach (DataRow rigaOrdine in righeOrdine.Rows)
                    {
                        // A new object per row, since the key builder replaces
                        // ListaInfoSalvataggio and the previous object has already been handed to
                        // a filing call.
                        informazioniSalvataggio = new ClsBusSalvataggio();
                        informazioniSalvataggio.UtenteBUS = UtenteBUS;
                        informazioniSalvataggio.AziendaBus = AziendaBus;
                        informazioniSalvataggio.DittaBUS = DittaBUS;
                        informazioniSalvataggio.CodiceOggetto = "ORDINI_RIGHE";
                        informazioniSalvataggio.TipoOggetto = tipoOggetto;
                        informazioniSalvataggio.Serie = serie;
                        informazioniSalvataggio.Registro = "*";
                        informazioniSalvataggio.Provenienza = enumTipoProvenienza.APPLICAZIONE;

                        int riga = 0;
                        // mo_riga is read as text and parsed; rows whose value does not parse as
                        // an integer are skipped without any message.
                        if (int.TryParse(rigaOrdine["mo_riga"].ToString(), out riga))
                        {
                            // Article and job order codes are passed as 0, so each row list holds
                            // only the movord row key and, when found, the customer.
                            if (OrdiniRiga_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno,
                                    serie, numeroOrdine, riga, 0, 0, ref informazioniSalvataggio))
                            {
                                if (SdkFunzioni.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                                {
                                    SdkFunzioni.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                                }
                            }
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                // Any exception, including one from a filing call or a missing mo_riga column,
                // ends here with false and the exception text appended.
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }

        #endregion

        #region DocMag

        /// <summary>
        /// Va a creare le info per dire al gestore documentale quale soggetto dovra' gestire la fascicolazione automatica
        /// </summary>     
        private bool DocMag_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int numRegPN, string dataRegPN,
            ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Builds the key list for a warehouse document: the testmag header as principal entry,
            // then customer, distinct articles, job orders and, if registered, the accounting
            // entry. The customer, article and job order lookups go through the order classes
            // ClsTestord and ClsMovord with the same type, year, series and number.
            try
            {
                // fascicola Testata Documento
                ClsInfoSalvataggio info = new ClsInfoSalvataggio();
                // Replacing any list already on the object keeps the keys limited to this document
                // and makes the principal entry the first one added.
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                // Every entry is a fresh instance, so no key dictionary is shared between entries.
                info = new ClsInfoSalvataggio();
                info.bPrincipale = true;
                info.TabellaGestionale = "testmag";

                // Keys are the target table's column names plus AziendaBusiness and codditt, and
                // every value is passed as a string, e.g. numero 15 becomes "15".
                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("tm_tipork", tipork);
                info.ListCampiValore.Add("tm_anno", anno.ToString());
                info.ListCampiValore.Add("tm_serie", serie);
                info.ListCampiValore.Add("tm_numdoc", numero.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

                //fascicola cliente
                int contoCliForn = 0;
                string Errore = "";
                // When the customer or supplier account is not found, the anagra entry is left out
                // and the build continues; the Errore filled here is never returned to the caller.
                if (new ClsTestord().Ordini_ClienteFornitore(codditt, tipork,anno, serie, numero, out contoCliForn, ref Errore))
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    // ForzaRicerca is set to false on each secondary entry, while the principal
                    // entry keeps whatever value ClsInfoSalvataggio gives it.
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "anagra";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("an_conto", contoCliForn.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                //fascicola Articoli
                ClsFramework.AziendaBusiness = codAzienda;
                DataTable dtArticoli = null;
                ClsMovord righeOrdine = new ClsMovord();
                // Each distinct article adds one artico entry keyed by ec_codart; a failed query
                // or a null table adds none.
                if (righeOrdine.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out dtArticoli, out Errore))
                {
                    if (dtArticoli != null)
                    {
                        foreach (DataRow articolo in dtArticoli.Rows)
                        {
                            info = new ClsInfoSalvataggio();
                            info.bPrincipale = false;
                            info.ForzaRicerca = false;
                            info.TabellaGestionale = "artico";

                            info.ListCampiValore = new Dictionary<string, string>();
                            info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            info.ListCampiValore.Add("codditt", codditt);
                            info.ListCampiValore.Add("ar_codart", articolo["ec_codart"].ToString());

                            informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                        }
                    }
                }


                //fascicola Commesse
                DataTable dtCommesse = null;
                if (righeOrdine.Ordini_DistinctCommesse(codditt, tipork,anno, serie, numero, out dtCommesse, out Errore))
                {
                    if (dtCommesse != null)
                    {
                        foreach (DataRow commessa in dtCommesse.Rows)
                        {
                            // The direct int cast requires ec_commeca to be a non-null integer
                            // column, otherwise it throws and the method returns false. Rows with
                            // job order 0 are skipped, e.g. values {0, 12, 31} add two commess
                            // entries.
                            if ((int)commessa["ec_commeca"] != 0)
                            {
                                info = new ClsInfoSalvataggio();
                                info.bPrincipale = false;
                                info.ForzaRicerca = false;
                                info.TabellaGestionale = "commess";

                                info.ListCampiValore = new Dictionary<string, string>();
                                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                info.ListCampiValore.Add("codditt", codditt);
                                info.ListCampiValore.Add("co_comme", commessa["ec_commeca"].ToString());

                                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                            }
                        }
                    }
                }

                //fascicola PrimaNota solo se esiste la registrazione
                if (numRegPN != 0)
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "prinot";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("pn_datreg", dataRegPN);

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                return true;
            }
            catch (Exception ex)
            {
                // Any exception yields false, while the entries added so far stay on
                // informazioniSalvataggio.
                return false;
            }
        }
        #endregion

        #region Ordini

        /// <summary>
        /// Va a creare le info per dire al gestore documentale quale soggetto dovra' gestire la fascicolazione automatica
        /// </summary>     
        private bool Ordini_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero,
            ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Same layout as the warehouse version, on testord with td_ columns and without the
            // accounting entry. For example, an order whose customer is found, with three distinct
            // articles and job orders {0, 12}, yields six entries: testord, anagra, three artico
            // and one commess.
            try
            {
                // fascicola Testata Ordine
                ClsInfoSalvataggio info = new ClsInfoSalvataggio();
                // Resetting here means a reused ClsBusSalvataggio never carries keys from a
                // previous order.
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                info = new ClsInfoSalvataggio();
                info.bPrincipale = true;
                info.TabellaGestionale = "testord";

                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("td_tipork", tipork);
                info.ListCampiValore.Add("td_anno", anno.ToString());
                info.ListCampiValore.Add("td_serie", serie);
                info.ListCampiValore.Add("td_numord", numero.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

                //fascicola cliente
                int contoCliForn = 0;
                string Errore = "";
                // A failed customer lookup only drops the anagra entry; the rest of the list is
                // still built.
                if (new ClsTestord().Ordini_ClienteFornitore(codditt, tipork,anno, serie, numero, out contoCliForn, ref Errore))
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "anagra";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("an_conto", contoCliForn.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                //fascicola Articoli
                ClsFramework.AziendaBusiness = codAzienda;
                DataTable dtArticoli = null;
                ClsMovord righeOrdine = new ClsMovord();
                if (righeOrdine.Ordini_DistinctArticoli(codditt, tipork,anno, serie, numero, out dtArticoli, out Errore))
                {
                    if (dtArticoli != null)
                    {
                        foreach (DataRow articolo in dtArticoli.Rows)
                        {
                            info = new ClsInfoSalvataggio();
                            info.bPrincipale = false;
                            info.ForzaRicerca = false;
                            info.TabellaGestionale = "artico";

                            info.ListCampiValore = new Dictionary<string, string>();
                            info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            info.ListCampiValore.Add("codditt", codditt);
                            info.ListCampiValore.Add("ar_codart", articolo["ec_codart"].ToString());

                            informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                        }
                    }
                }

                //fascicola Commesse
                DataTable dtCommesse = null;
                if (righeOrdine.Ordini_DistinctCommesse(codditt, tipork,anno, serie, numero, out dtCommesse, out Errore))
                {
                    if (dtCommesse != null)
                    {
                        foreach (DataRow commessa in dtCommesse.Rows)
                        {
                            // ec_commeca must hold a non-null int or the cast throws; zero means
                            // no job order and is skipped.
                            if ((int)commessa["ec_commeca"] != 0)
                            {
                                info = new ClsInfoSalvataggio();
                                info.bPrincipale = false;
                                info.ForzaRicerca = false;
                                info.TabellaGestionale = "commess";

                                info.ListCampiValore = new Dictionary<string, string>();
                                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                info.ListCampiValore.Add("codditt", codditt);
                                info.ListCampiValore.Add("co_comme", commessa["ec_commeca"].ToString());

                                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                            }
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions are turned into false with no message; the caller writes its own
                // error text.
                return false;
            }
        }

        /// <summary>
        /// Va a creare le info per dire al gestore documentale quale soggetto dovra' gestire la fascicolazione
        /// automatica sulle righe dell' ordine
        /// </summary>     
        private bool OrdiniRiga_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie,
                int numero, int riga, int codArticolo, int codCommessa, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Builds keys for one order row. The principal entry is movord with the full row key,
            // followed by the order's customer. At most one article and one job order follow,
            // taken from the arguments rather than queried.
            try
            {
                // fascicola Riga Ordine
                ClsInfoSalvataggio info = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                info = new ClsInfoSalvataggio();
                info.bPrincipale = true;
                info.TabellaGestionale = "movord";

                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("mo_tipork", tipork);
                info.ListCampiValore.Add("mo_anno", anno.ToString());
                info.ListCampiValore.Add("mo_serie", serie);
                info.ListCampiValore.Add("mo_numord", numero.ToString());
                info.ListCampiValore.Add("mo_riga", riga.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

                //fascicola cliente
                int contoCliForn = 0;
                string Errore = "";
                // The customer comes from the order header, so every row of one order gets the
                // same anagra entry.
                if (new ClsTestord().Ordini_ClienteFornitore(codditt, tipork,anno, serie, numero, out contoCliForn, ref Errore))
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "anagra";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("an_conto", contoCliForn.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                //fascicola Articoli
                if (codArticolo > 0)
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "artico";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("ar_codart", codArticolo.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }
                //fascicola Commesse
                if (codCommessa != 0)
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "commess";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("co_comme", codCommessa.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        #endregion

        #region AddfileToOrders
        /// <summary>
        /// Saves an uploaded file into PathTmp and indexes it under a CRM offer in the given
        /// category. Keys are built before anything is written, so a key failure leaves nothing on
        /// disk. The return value is the indexing result.
        /// </summary>
        public bool SDK_Gestione_AddFileCrmOfferte(string UtenteBUS, string AziendaBus, string DittaBUS, string utente, string codDitta, string tipoOggetto, int anno, string serie, int numero, int versione, 
            int codLead, int contoCliForn, int codCategoria, Stream sfile, string nomeFile, string PathTmp, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }
                // fascicolazione Testata Offerta
                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.APPLICAZIONE;
               
                // bArticoli is true here, so the distinct articles of this offer version are
                // linked; lead and customer are linked only when their codes are positive.
                if (CRM_Offerte_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numero, versione, codLead, contoCliForn, true, ref informazioniSalvataggio))
                {
                    string pathOutput = PathTmp;
                    // Path.Combine returns nomeFile alone when it is rooted, so the check below is
                    // what keeps the written file inside PathTmp.
                    pathOutput = Path.Combine(pathOutput, nomeFile);
                    // Rejects names that resolve outside PathTmp, e.g. "..\a.pdf" or an absolute
                    // path, before anything is written.
                    if (!PercorsoInCartella(PathTmp, pathOutput))
                    {
                        Errore = "Nome file non valido: " + nomeFile;
                        return false;
                    }
                    // The file is written to its final path first because the indexing call
                    // receives the path, not the stream.
                    GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(sfile, pathOutput, false, false);

                    ClsIntegrazioneSdk SdkFunzioni = new ClsIntegrazioneSdk();
                    // A fresh instance indexes the saved file with the built keys and the category
                    // code; its result and message are returned directly.
                    return SdkFunzioni.SDKIndicizzazioneAutomatica(informazioniSalvataggio, pathOutput, false, codCategoria,out Errore);
                }
                else
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio";
                    return false;
                }
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Tells whether percorso, once made absolute, lies inside cartella. Both paths go through
        /// Path.GetFullPath, which also collapses ".." segments, and are compared as a prefix
        /// without regard to case.
        /// </summary>
        private static bool PercorsoInCartella(string cartella, string percorso)
        {
            char[] separatori = new char[] { Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar };
            // An empty folder means the current directory. Trailing separators are trimmed and
            // exactly one is appended, so cartella "C:\tmp" gives the prefix "C:\tmp\".
            // "C:\tmp2\x.pdf" then fails the test, and so does "C:\tmp" itself, since it lacks the
            // trailing separator.
            string cartellaBase = Path.GetFullPath(string.IsNullOrEmpty(cartella) ? "." : cartella).TrimEnd(separatori) + Path.DirectorySeparatorChar;
            string percorsoCompleto = Path.GetFullPath(percorso);
            // OrdinalIgnoreCase makes "C:\TMP\a.pdf" match the prefix "C:\tmp\".
            return percorsoCompleto.StartsWith(cartellaBase, StringComparison.OrdinalIgnoreCase);
        }
        #endregion


        #region Crm Offerte

        /// <summary>
        /// Files a CRM offer version header and each of its rows, following the same steps as the
        /// order flow with object codes CRM_OFFERTE and CRM_OFFERTE_RIG. Lead, customer and
        /// articles are not linked. The header list holds only the testoff key, and each row list
        /// holds the movoff row key plus the testoff key of its offer version. As with orders,
        /// filing outcomes do not change the true result.
        /// </summary>
        public bool SDK_GestioneCrmFascicolazione(string UtenteBUS, string AziendaBus, string DittaBUS, string utente,
            string codDitta, string tipoOggetto, int anno, string serie, int numeroOrdine, int versione, out string Errore)
        {
            Errore = "";
            try
            {
                if (!InitFunzioniGestione(utente, codDitta, out Errore))
                {
                    return false;
                }

                // fascicolazione Testata Offerta
                ClsBusSalvataggio informazioniSalvataggio = new ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = AziendaBus;
                informazioniSalvataggio.DittaBUS = DittaBUS;
                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipoOggetto;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = enumTipoProvenienza.APPLICAZIONE;
                ClsFramework.AziendaBusiness = AziendaBus;

                // Passing 0 for lead and customer and false for bArticoli leaves only the testoff
                // entry, with the version in td_vers.
                if (!CRM_Offerte_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno, serie, numeroOrdine, versione, 0, 0, false, ref informazioniSalvataggio))
                {
                    Errore = "Errore in fase di creazione delle informazioni di Salvataggio dell'offerta.";
                    return false;
                }
                ClsIntegrazioneSdk SdkFunzioni = new ClsIntegrazioneSdk();
                if (SdkFunzioni.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                {
                    SdkFunzioni.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                }

                // Fascicolazione RIGHE OFFERTA CRM
                ClsMovoff ord = new ClsMovoff();
                DataTable righeOrdine = null;
                // Rows are read for this version only; a failed read or a null table skips the row
                // loop.
                bool bEsito =ord.Offerta_Righe(DittaBUS, tipoOggetto, anno, serie, numeroOrdine, versione, out righeOrdine, out Errore);
                if (bEsito && righeOrdine != null)
                {
                    foreach (DataRow rigaOrdine in righeOrdine.Rows)
                    {
                        informazioniSalvataggio = new ClsBusSalvataggio();        
                        informazioniSalvataggio.UtenteBUS = UtenteBUS;
                        informazioniSalvataggio.AziendaBus = AziendaBus;
                        informazioniSalvataggio.DittaBUS = DittaBUS;
                        informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE_RIG";
                        informazioniSalvataggio.TipoOggetto = tipoOggetto;
                        informazioniSalvataggio.Serie = serie;
                        informazioniSalvataggio.Registro = "*";
                        informazioniSalvataggio.Provenienza = enumTipoProvenienza.APPLICAZIONE;

                        int riga = 0;
                        if (int.TryParse(rigaOrdine["mo_riga"].ToString(), out riga))
                        {
                            // All optional codes are 0 and bQualsiasiRevisione is false, so both
                            // the row key and the parent offer key include the version.
                            if (CRM_OffertaRiga_CreazioneChiaviSalvataggio(AziendaBus, DittaBUS, tipoOggetto, anno,
                                    serie, numeroOrdine, versione, riga, 0, 0,0,false, ref informazioniSalvataggio))
                            {
                                if (SdkFunzioni.SDKFascicolazioneAutomaticaPossibile(informazioniSalvataggio, out Errore))
                                {
                                    SdkFunzioni.SDKFascicolazioneAutomatica(informazioniSalvataggio, null, null, false, out Errore);
                                }
                            }
                        }
                    }
                }
                              
                return true;
            }
            catch (Exception ex)
            {
                Errore = "Attenzione non è stato possibile associare il file all'ordine. Err:" + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Va a creare le info per dire al gestore documentale quale soggetto dovra' gestire la fascicolazione automatica
        /// </summary>     
        private bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie, int numero, int versione,
                int codLead, int contoCliForn,bool bArticoli, ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Builds offer header keys: testoff with td_vers as principal entry, then a leads
            // entry when codLead > 0 and an anagra entry when contoCliForn > 0. Only when
            // bArticoli is true does it add one artico entry per distinct article of that version.
            // For example, codLead 7, contoCliForn 0 and bArticoli false yield two entries:
            // testoff and leads.
            try
            {
                // fascicola Testata Offerta
                ClsInfoSalvataggio info = new ClsInfoSalvataggio();
                informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

                info = new ClsInfoSalvataggio();
                info.bPrincipale = true;
                info.TabellaGestionale = "testoff";

                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("td_tipork", tipork);
                info.ListCampiValore.Add("td_anno", anno.ToString());
                info.ListCampiValore.Add("td_serie", serie);
                info.ListCampiValore.Add("td_numord", numero.ToString());
                info.ListCampiValore.Add("td_vers", versione.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

                //fascicola Lead
                if (codLead > 0)
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "leads";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("le_codlead", codLead.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }
                //fascicola cliente
                if (contoCliForn > 0) 
                {
                    info = new ClsInfoSalvataggio();
                    info.bPrincipale = false;
                    info.ForzaRicerca = false;
                    info.TabellaGestionale = "anagra";

                    info.ListCampiValore = new Dictionary<string, string>();
                    info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    info.ListCampiValore.Add("codditt", codditt);
                    info.ListCampiValore.Add("an_conto", contoCliForn.ToString());

                    informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                }

                //fascicola Articoli
                if (bArticoli)
                {
                    string Errore = "";
                    DataTable dtArticoli = null;
                    ClsMovoff righeOrdine = new ClsMovoff();
                    // Articles are read per version, so two versions of one offer can link
                    // different articles; a failed read adds nothing and is not reported.
                    if (righeOrdine.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero,versione, out dtArticoli, out Errore))
                    {
                        if (dtArticoli != null)
                        {
                            foreach (DataRow articolo in dtArticoli.Rows)
                            {
                                info = new ClsInfoSalvataggio();
                                info.bPrincipale = false;
                                info.ForzaRicerca = false;
                                info.TabellaGestionale = "artico";

                                info.ListCampiValore = new Dictionary<string, string>();
                                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                info.ListCampiValore.Add("codditt", codditt);
                                info.ListCampiValore.Add("ar_codart", articolo["ec_codart"].ToString());

                                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
                            }
                        }
                    }
                }
                return true;
            }
            catch
            {
                // Any exception returns false with no message; both callers supply their own error
                // text.
                return false;
            }
        }
        /// <summary>
        /// Va a creare le info per dire al gestore documentale quale soggetto dovra' gestire la fascicolazione
        /// automatica sulle righe dell' offerta CRM
        /// </summary>     
        private bool CRM_OffertaRiga_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string tipork, int anno, string serie,
                int numero, int versione, int riga, int codLead, int contoCliForn, int codArticolo, bool bQualsiasiRevisione,ref ClsBusSalvataggio informazioniSalvataggio)
        {
            // Unlike the other key builders this one has no try block, so an exception reaches the
            // caller's handler; otherwise it always returns true.
            ClsInfoSalvataggio info = new ClsInfoSalvataggio();
            informazioniSalvataggio.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();

            info = new ClsInfoSalvataggio();
            info.bPrincipale = true;
            info.TabellaGestionale = "movoff";

            info.ListCampiValore = new Dictionary<string, string>();
            info.ListCampiValore.Add("AziendaBusiness", codAzienda);
            info.ListCampiValore.Add("codditt", codditt);
            info.ListCampiValore.Add("mo_tipork", tipork);
            info.ListCampiValore.Add("mo_anno", anno.ToString());
            info.ListCampiValore.Add("mo_serie", serie);
            info.ListCampiValore.Add("mo_numord", numero.ToString());
            // With bQualsiasiRevisione true, neither the row key nor the offer key carries a
            // version field; SDK_GestioneCrmFascicolazione always passes false.
            if (!bQualsiasiRevisione)
            {
                info.ListCampiValore.Add("mo_vers", versione.ToString());
            }
            info.ListCampiValore.Add("mo_riga", riga.ToString());

            informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

            //fascicola Offerta
            info = new ClsInfoSalvataggio();
            info.bPrincipale = false;
            info.TabellaGestionale = "testoff";

            info.ListCampiValore = new Dictionary<string, string>();

            info.ListCampiValore.Add("AziendaBusiness", codAzienda);
            info.ListCampiValore.Add("codditt", codditt);
            info.ListCampiValore.Add("td_tipork", tipork);
            info.ListCampiValore.Add("td_anno", anno.ToString());
            info.ListCampiValore.Add("td_serie", serie);
            info.ListCampiValore.Add("td_numord", numero.ToString());
            if (!bQualsiasiRevisione)
            {
                info.ListCampiValore.Add("td_vers", versione.ToString());
            }

            informazioniSalvataggio.ListaInfoSalvataggio.Add(info);

            //fascicola cliente
            if (contoCliForn > 0)
            {
                info = new ClsInfoSalvataggio();
                info.bPrincipale = false;
                info.ForzaRicerca = false;
                info.TabellaGestionale = "anagra";

                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("an_conto", contoCliForn.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
            }

            //fascicola Articoli
            if (codArticolo > 0)
            {
                info = new ClsInfoSalvataggio();
                info.bPrincipale = false;
                info.ForzaRicerca = false;
                info.TabellaGestionale = "artico";

                info.ListCampiValore = new Dictionary<string, string>();
                info.ListCampiValore.Add("AziendaBusiness", codAzienda);
                info.ListCampiValore.Add("codditt", codditt);
                info.ListCampiValore.Add("ar_codart", codArticolo.ToString());

                informazioniSalvataggio.ListaInfoSalvataggio.Add(info);
            }

            return true;
        }

        #endregion
        #region BFILE

        /// <summary>
        /// Opens a BFile session. It clears the shared error list and sets the message type, then
        /// reads the license from the database and requires the BFile module on it. Next it checks
        /// the credentials with ValidaLoginBySHA2 and finally runs InitFunzioniGestione with the
        /// same username and password. Each failure returns false with errore set either here or by
        /// the callee.
        /// </summary>
        public bool SDK_BFile_Initialize(string username, string password, string ditta, out  string errore)
        {
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.TipoMessaggio_AddInDocumenti;
            errore = string.Empty;

            ClsSecurity security = new ClsSecurity(this);
            // When the license cannot be read, control falls through to the generic license error
            // at the end.
            if (security.LeggiLicenzaDaDB(false))
            {
                if (!security.IsModuloPresenteSuLic(ClsStrutture.enumModuli.BFile))
                {
                    errore = "Modulo: " + security.GetNomeModuloFromId(ClsStrutture.enumModuli.BFile) + " non abilitato su questo computer.";
                    return false;
                }
                else if (!security.ValidaLoginBySHA2(username, password, out errore))
                {
                    return false;
                }
                else
                {
                    // Reached only with a readable license, the module enabled and a valid login;
                    // the initialisation result becomes the result of this call.
                    return InitFunzioniGestione(username, password, ditta, false, out errore);
                }
            }
            errore = "Errore nella lettura della Licenza. SDK_BFile_Initialize()";
            return false;
        }

        /// <summary>
        /// Lists all firms. Messages collected by ClsGestioneMessaggi during the read are joined
        /// into errore, one per line, yet the method still returns true. Only an exception gives
        /// false, and then elencoDitte keeps the empty collection created before the try.
        /// </summary>
        public bool SDK_BFile_GetElencoDitte(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            // Clearing the shared list first means only messages raised after this point are
            // reported.
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.TipoMessaggio_AddInDocumenti;
            errore = "";
            ClsDitte objDitte = new ClsDitte();
            elencoDitte = new ClsDitte.Ditte_Collection();
            try
            {
                elencoDitte = objDitte.GetAllCollection();

                //read errori   
                List<ClsErrore> Lista = ClsGestioneMessaggi.GetListaMessaggiErrore();

                if (Lista != null && Lista.Count > 0)
                {
                    // Each message's Descrizione becomes one line, e.g. two messages "A" and "B"
                    // give "A", a newline, then "B".
                    errore = string.Join(Environment.NewLine, Lista.Select(x =>x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDitte(): " + ex.Message;
            }
            finally
            {
                objDitte = null;
            }
            return false;
        }

        /// <summary>
        /// Same steps as SDK_BFile_GetElencoDitte, but the collection comes from
        /// GetListaDittePerUtente.
        /// </summary>
        public bool SDK_BFile_GetElencoDitteUtente(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.TipoMessaggio_AddInDocumenti;
            errore = "";

            ClsDitte objDitte = new ClsDitte();
            elencoDitte = new ClsDitte.Ditte_Collection();
            try
            {
                elencoDitte = objDitte.GetListaDittePerUtente();

                //read errori
                List<ClsErrore> Lista = ClsGestioneMessaggi.GetListaMessaggiErrore();
                if (Lista != null && Lista.Count > 0)
                {
                    errore = string.Join(Environment.NewLine, Lista.Select(x =>x.Descrizione.ToString()).ToArray());
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetDitteUtente(): " + ex.Message;
            }
            finally
            {
                objDitte = null;
            }
            return false;
        }

        /// <summary>
        /// Returns each visible category, ordered by description, with the number of documents
        /// filed under it for the firm in ClsFramework.CodiceDitta. Unlike the other BFile methods
        /// it neither clears nor reads the shared message list.
        /// </summary>
        public bool SDK_BFile_GetElencoCategorie(out List<Categorie> elencoCategorie, out string errore)
        {
            errore = "";
            elencoCategorie = new List<Categorie>();
            try
            {
                int nDocumenti = 0;

                foreach (TestaCategoria tc in ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", false))
                {
                    // Documents are counted by category description rather than code, with one
                    // call per category.
                    nDocumenti = ClsFiltro.GetNumeroDocumentiByNomeCategoria(GestoreFramework.ClsFramework.CodiceDitta, tc.Descrizione);

                    // Any exception inside the loop returns false and leaves the categories
                    // gathered so far in elencoCategorie.
                    elencoCategorie.Add(new Categorie
                    {
                        CodiceCategoria = tc.Codice.Value,
                        DescCategoria = tc.Descrizione,
                        numRecord = nDocumenti,
                    });
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = "Errore SDK_BFile_GetCategorie(): " + ex.Message;
            }
            return false;
        }
        #endregion
    }
}
