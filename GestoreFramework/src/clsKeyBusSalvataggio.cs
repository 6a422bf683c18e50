/*
 * Builds the key sets that describe where a document is saved: a principal record plus linked
 * records such as customer accounts, leads, articles and jobs. Each is a ClsInfoSalvataggio
 * holding a target table and field/value pairs. Generic objects are checked through ClsFiltro and
 * can be enriched from e-mail addresses when a personalization parameter allows it. Orders and
 * offers are checked through ClsTestord, ClsMovord and ClsMovoff and enriched from their rows.
 * Most methods catch every exception, write its full text into the error argument and return false
 * or -1.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using GestoreFramework;

namespace GestoreFramework
{
    public static class clsKeyBusSalvataggio
    {

        /// <summary>
        /// Returns the DB count for the given id, or -1 when the query throws. Error is written
        /// only in that case, with the full exception text including the stack trace.
        /// </summary>
        public static int CountByEm_idmsgest(object em_idmsgest, ref string Error)
        {
            try
            {

          
            return DB.BUS_SalvataggioDoc.CountByEm_idmsgest(em_idmsgest);
            }
            catch (Exception err)
            {
                Error = err.ToString();
                return -1;
            }
        }

        /// <summary>
        /// Maps each field name to its type. There is no catch here: a duplicate Nome makes
        /// ToDictionary throw ArgumentException, and a null list throws too, both reaching the
        /// caller.
        /// </summary>
        public static Dictionary<string, string> GetElencoCampiBUS_SalvataggioDoc()
        {
            List<DB.Campo> tmp = DB.DB_InfoBus.GetElencoCampiBUS_SalvataggioDoc();

            // Creazione di un Dictionary con chiave il Nome e valore il Tipo
            Dictionary<string, string> dictionary = tmp.ToDictionary(x => x.Nome, x => x.Tipo);

            return dictionary;
        }


        /// <summary>
        /// Passes straight to DB_InfoBus. If it throws, the result is false, and IsFind and
        /// idRecordCategoria keep whatever values they held when the exception occurred.
        /// </summary>
        public static bool Chek_fatturaInBus(string aziendaBus, string dittaBus, string ie_nome_fattura, string ie_id_sdi, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            try
            {
                return DB.DB_InfoBus.Chek_fatturaInBus(aziendaBus, dittaBus, ie_nome_fattura, ie_id_sdi, ref IsFind, ref idRecordCategoria, ref msgErrore);
            }
            catch (Exception err)
            {
                msgErrore = err.ToString();
                return false;
            }
        }


        /// <summary>
        /// Straight pass-through to DB_InfoBus with the new and old registration keys; exceptions
        /// become false with their full text in msgErrore.
        /// </summary>
        public static bool Chek_AssociaRegistrazionePrimaNotaManualmente(string aziendaBus, string codditt, int CodiceCategoria, int ChiaveRecordCategoria, DateTime pn_datreg, int pn_numreg, DateTime? pn_datregOld, int? pn_numregOld, ref string msgErrore)
        {
            try
            {
                return DB.DB_InfoBus.Chek_AssociaRegistrazionePrimaNotaManualmente(aziendaBus, codditt, CodiceCategoria, ChiaveRecordCategoria, pn_datreg, pn_numreg, pn_datregOld, pn_numregOld, ref msgErrore);
            }
            catch (Exception err)
            {
                msgErrore = err.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns false only when the object type is missing or an exception occurs. If the object
        /// itself is not found it still returns true, and the outcome is carried by err and
        /// InfoOggetto.
        /// </summary>
        public static bool ChekChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, string CodiceOggetto, Dictionary<string, string> ElencoValori, ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string InfoOggetto, ref string err)
        {
            try
            {
                InfoOggetto = "";
                ClsBusOggetti bOggetto = ClsBusOggetti.GetByPK(CodiceOggetto);
                if (bOggetto == null)
                {
                    // err is appended to rather than replaced, so text the caller already put in
                    // it stays in front of this message.
                    err = err + "Non è stato possibile recuperare il tipo oggetto.";
                    return false;
                }

                string Tipo = "";
                // Serie and Registro start as the wildcard "*" and Tipo as empty; the filter
                // receives them by ref and may overwrite them.
                string Serie = "*";
                string Registro = "*";

                ClsFiltro b = new ClsFiltro();

                // This overload takes an extra true flag and fills InfoOggetto. On a miss, both
                // err and InfoOggetto get the not-found text, and in err it follows anything the
                // filter wrote with no separator.
                if (!b.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, ElencoValori, true, ref Tipo, ref Serie, ref Registro, ref InfoOggetto, ref err))
                {
                    err = err + "Oggetto non trovato";
                    InfoOggetto = "Oggetto non trovato";
                }

                return true;
            }
            catch (Exception er)
            {
                err = er.ToString();
                return false;
            }

        }

        /// <summary>
        /// Fills the caller's informazioniSalvataggio, which must already exist since it is not
        /// recreated, with the object header and a fresh list of save keys. The list starts with
        /// the object's own keys, then, when the e-mail search parameter is S, gets one entry per
        /// matching customer account and lead. A not-found object does not stop the build; only a
        /// missing object type or an exception returns false.
        /// </summary>
        public static bool CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, string CodiceOggetto, Dictionary<string, string> ElencoValori, bool bPrincipale, Dictionary<string, string> ElencoValoriPrincipale, ref Utility.ClsBusSalvataggio informazioniSalvataggio, List<string> elencoIndirizziEmail, string emailSender, ref string err)
        {
            try
            {
                ClsBusOggetti bOggetto = ClsBusOggetti.GetByPK(CodiceOggetto);
                if (bOggetto == null)
                {
                    err = err + "Non è stato possibile recuperare il tipo oggetto.";
                    return false;
                }

                string Tipo = "";
                string Serie = "*";
                string Registro = "*";

                ClsFiltro b = new ClsFiltro();
                // For the principal object the caller's own values are checked; otherwise the
                // principal's values are checked against this object code.
                if (bPrincipale)
                {
                    if (!b.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, ElencoValori, ref Tipo, ref Serie, ref Registro, ref err))
                    {
                        err = err + "Oggetto non trovato";
                    }
                }
                else
                {
                    Dictionary<string, string> elencoParametri = new Dictionary<string, string>();
                    foreach (KeyValuePair<string, string> item in ElencoValoriPrincipale)
                    {
                        // Keys are compared lower-cased and trimmed, so "AziendaBusiness",
                        // "aziendabusiness" and " AziendaBusiness " are all dropped, while every
                        // other pair is copied unchanged.
                        if (item.Key.ToLower().Trim() != "AziendaBusiness".ToLower())
                        {
                            elencoParametri.Add(item.Key, item.Value);
                        }
                    }
                    if (!b.ChekEsistenzaOggettoBusiness(codAzienda, codditt, CodiceOggetto, elencoParametri, ref Tipo, ref Serie, ref Registro, ref err))
                    {
                        err = err + "Oggetto non trovato";
                    }
                }

                Utility.ClsInfoSalvataggio dati_BusMarDoc = new Utility.ClsInfoSalvataggio();


                informazioniSalvataggio.UtenteBUS = UtenteBusiness;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;
                // The code is normalised, so " ordini " is stored as "ORDINI"; the lookups above
                // received it untrimmed.
                informazioniSalvataggio.CodiceOggetto = CodiceOggetto.Trim().ToUpper();
                informazioniSalvataggio.Registro = Registro;
                informazioniSalvataggio.Serie = Serie;
                informazioniSalvataggio.Tipo = Tipo;

                // The Tipo returned by the filter fills both Tipo and TipoOggetto.
                informazioniSalvataggio.TipoOggetto = Tipo;
                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Barcode;

                // Replaces any list the caller passed in, so earlier entries are discarded.
                informazioniSalvataggio.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();


                #region elenco
                // A null ElencoValori adds no own-key entry, so the list then holds no principal
                // entry even when bPrincipale is true.
                if (ElencoValori != null)
                {
                    dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                    dati_BusMarDoc.bPrincipale = bPrincipale;
                    dati_BusMarDoc.TabellaGestionale = bOggetto.TabellaGestionale;
                    dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                    // AziendaBusiness is added first, so if ElencoValori also holds that exact
                    // key, Add throws on the duplicate and the catch returns false.
                    dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    foreach (KeyValuePair<string, string> item in ElencoValori)
                    {
                        dati_BusMarDoc.ListCampiValore.Add(item.Key, item.Value);
                    }
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                }
                #endregion

                #region anagrafiche

                // The sender is added to the caller's own list, so the caller sees one more
                // address afterwards. A null list throws here and the method returns false.
                elencoIndirizziEmail.Add(emailSender);

                bool bCreaIdProduttoreAnagra = false;
                String strVal = "";

                // The parameter is read for the company and login held in ClsFramework, not for
                // the codditt argument. Only the value S, in any case, enables the search; a
                // missing or other value leaves it off.
                ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.Gestione_smistamento_email_RicercaIndirizzoEmailNelleAnagrafiche, ClsFramework.CodiceDitta, ClsFramework.Login, out strVal);
                if (string.IsNullOrEmpty(strVal) == false && strVal.ToString().ToUpper() == "S")
                {
                    bCreaIdProduttoreAnagra = true;
                }
                if (bCreaIdProduttoreAnagra)
                {
                    #region anagra
                    // Each returned account becomes a non-principal anagra entry with ForzaRicerca
                    // false; an account returned twice gets two entries.
                    List<string> AnagraTrovate = ClsAnagra.GetAnagraficaByIndirizzoEmail(elencoIndirizziEmail);

                    if (AnagraTrovate != null && AnagraTrovate.Count > 0)
                    {
                        foreach (string item in AnagraTrovate)
                        {
                            dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                            dati_BusMarDoc.bPrincipale = false;
                            dati_BusMarDoc.ForzaRicerca = false;
                            dati_BusMarDoc.TabellaGestionale = "anagra";
                            dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                            dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                            dati_BusMarDoc.ListCampiValore.Add("an_conto", item);
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                        }

                    }

                    #endregion


                    #region leads
                    // Leads are searched with the same address list, sender included, and added as
                    // non-principal leads entries.
                    List<string> LeadsTrovati = ClsLeads.GetLeadsByIndirizzoEmail(elencoIndirizziEmail);

                    if (LeadsTrovati != null && LeadsTrovati.Count > 0)
                    {
                        foreach (string item in LeadsTrovati)
                        {
                            dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                            dati_BusMarDoc.bPrincipale = false;
                            dati_BusMarDoc.ForzaRicerca = false;
                            dati_BusMarDoc.TabellaGestionale = "leads";
                            dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                            dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                            dati_BusMarDoc.ListCampiValore.Add("le_codlead", item);
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                        }

                    }

                    #endregion
                }


                #endregion

                return true;
            }
            catch (Exception er)
            {
                err = er.ToString();
                return false;
            }
        }




        #region Ordini

        /// <summary>
        /// Order overload that fixes tipork to "R" and forwards every other argument.
        /// </summary>
        public static bool Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, int anno, string serie, int numero, ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string err)
        {
            string tipork = "R";
            return Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(codAzienda, codditt, UtenteBusiness, tipork, anno, serie, numero, ref informazioniSalvataggio, ref err);
        }


        /// <summary>
        /// Builds the save keys for an order. It returns false, with err from ClsTestord, when the
        /// order does not exist. Otherwise it rebuilds informazioniSalvataggio from scratch with a
        /// principal testord entry and optional customer, article and job entries. Failures of
        /// those optional lookups go to errLocale and are ignored, so err is left untouched on
        /// success.
        /// </summary>
        public static bool Ordini_ImpegniCliente_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBusiness, string tipork, int anno, string serie, int numero, ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string err)
        {
            try
            {
                ClsTestord objTestord = new ClsTestord();
                if (!objTestord.Ordini_ChekEsistenza(codditt, tipork, anno, serie, numero, ref err))
                {
                    return false;
                }

                // A new object replaces whatever the caller passed in. If something throws later,
                // the caller is left with this object but without the list built below.
                informazioniSalvataggio = new Utility.ClsBusSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBusiness;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;
                informazioniSalvataggio.CodiceOggetto = "ORDINI";
                informazioniSalvataggio.TipoOggetto = tipork;
                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Barcode;
                List<Utility.ClsInfoSalvataggio> listaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();
                Utility.ClsInfoSalvataggio dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                dati_BusMarDoc.bPrincipale = true;
                dati_BusMarDoc.TabellaGestionale = "testord";
                dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                // The principal keys are AziendaBusiness plus the five order key fields, with
                // numbers written through ToString: numero 150 becomes "150".
                dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                dati_BusMarDoc.ListCampiValore.Add("td_tipork", tipork);
                dati_BusMarDoc.ListCampiValore.Add("td_anno", anno.ToString());
                dati_BusMarDoc.ListCampiValore.Add("td_serie", serie);
                dati_BusMarDoc.ListCampiValore.Add("td_numord", numero.ToString());
                listaInfoSalvataggio.Add(dati_BusMarDoc);


                #region anagra
                int contoCS = 0;
                string errLocale = "";
                // The order is read a second time to get its account; an order without one simply
                // gets no anagra entry.
                if (objTestord.Ordini_ClienteFornitore(codditt, tipork, anno, serie, numero, out contoCS, ref errLocale))
                {
                    dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                    dati_BusMarDoc.bPrincipale = false;
                    dati_BusMarDoc.ForzaRicerca = false;
                    dati_BusMarDoc.TabellaGestionale = "anagra";
                    dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                    dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                    dati_BusMarDoc.ListCampiValore.Add("an_conto", contoCS.ToString());
                    listaInfoSalvataggio.Add(dati_BusMarDoc);
                }

                #endregion


                #region ARTICOLI
                // Sets the shared static company to codAzienda from here on, and it stays set
                // after returning. The existence and account checks above ran with whatever value
                // it held on entry.
                ClsFramework.AziendaBusiness = codAzienda;
                DataTable elencoRighe = null;
                ClsMovord objMovord = new ClsMovord();
                if (objMovord.Ordini_DistinctArticoli(codditt, tipork, anno, serie, numero, out elencoRighe, out errLocale))
                {
                    if (elencoRighe != null)
                    {

                        foreach (DataRow rigaArticolo in elencoRighe.Rows)
                        {
                            dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                            dati_BusMarDoc.bPrincipale = false;
                            dati_BusMarDoc.ForzaRicerca = false;
                            dati_BusMarDoc.TabellaGestionale = "artico";
                            dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                            dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                            // Each returned row contributes one artico entry; a DBNull code
                            // becomes an empty string through ToString.
                            dati_BusMarDoc.ListCampiValore.Add("ar_codart", rigaArticolo["ec_codart"].ToString());
                            listaInfoSalvataggio.Add(dati_BusMarDoc);
                        }
                    }
                }
                #endregion

                #region COMMESSE
                DataTable elencoCommesse = null;
                if (objMovord.Ordini_DistinctCommesse(codditt, tipork, anno, serie, numero, out elencoCommesse, out errLocale))
                {
                    if (elencoCommesse != null)
                    {

                        foreach (DataRow rigaCommessa in elencoCommesse.Rows)
                        {
                            // The cast needs an int cell: DBNull or another type throws
                            // InvalidCastException, and the catch then fails the whole method. Job
                            // 0 is skipped, so rows carrying jobs 0 and 12 add only one commess
                            // entry, for 12.
                            if ((int)rigaCommessa["ec_commeca"] != 0)
                            {
                                dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                                dati_BusMarDoc.bPrincipale = false;
                                dati_BusMarDoc.ForzaRicerca = false;
                                dati_BusMarDoc.TabellaGestionale = "commess";
                                dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                                dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                                dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                                dati_BusMarDoc.ListCampiValore.Add("co_comme", rigaCommessa["ec_commeca"].ToString());
                                listaInfoSalvataggio.Add(dati_BusMarDoc);
                            }
                        }
                    }
                }
                #endregion


                // The list is attached only here, after every lookup has either succeeded or been
                // skipped.
                informazioniSalvataggio.ListaInfoSalvataggio = listaInfoSalvataggio;
                return true;
            }
            catch (Exception er)
            {
                err = er.ToString();
                return false;
            }
        }


        #endregion


        #region offerta
        /// <summary>
        /// Offer overload that fixes tipork to "!" and forwards every other argument.
        /// </summary>
        public static bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBUS, int anno, string serie, int numero, int versione, ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string errArc)
        {

            string tipork = "!";
            return CRM_Offerte_CreazioneChiaviSalvataggio(codAzienda, codditt, UtenteBUS, tipork, anno, serie, numero, versione, ref informazioniSalvataggio, ref errArc);

        }

        /// <summary>
        /// Builds the save keys for an offer version, filling the caller's existing
        /// informazioniSalvataggio rather than creating one, so it must not be null. The principal
        /// testoff entry carries the order-style key fields plus td_vers. Lead, customer and
        /// article entries follow when their lookups return something.
        /// </summary>
        public static bool CRM_Offerte_CreazioneChiaviSalvataggio(string codAzienda, string codditt, string UtenteBUS, string tipork, int anno, string serie, int numero, int versione, ref Utility.ClsBusSalvataggio informazioniSalvataggio, ref string errArc)
        {
            try
            {

                #region Info Produzione

              
                ClsMovoff Offerta = new ClsMovoff();
                // errArc is cleared first, so a false from the existence check carries only that
                // check's message.
                errArc = "";
                if (!(Offerta.chekEsistenzaOfferta(codditt, tipork, anno, serie, numero, versione, ref errArc)))
                {
                    return false;
                }

                Utility.ClsInfoSalvataggio dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                informazioniSalvataggio.UtenteBUS = UtenteBUS;
                informazioniSalvataggio.AziendaBus = codAzienda;
                informazioniSalvataggio.DittaBUS = codditt;
                informazioniSalvataggio.CodiceOggetto = "CRM_OFFERTE";
                informazioniSalvataggio.TipoOggetto = tipork;

                informazioniSalvataggio.Serie = serie;
                informazioniSalvataggio.Registro = "*";
                informazioniSalvataggio.Provenienza = Utility.enumTipoProvenienza.Barcode;
                // Any list already on the caller's object is replaced.
                informazioniSalvataggio.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();

                dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                dati_BusMarDoc.bPrincipale = true;
                dati_BusMarDoc.TabellaGestionale = "testoff";
                dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                dati_BusMarDoc.ListCampiValore.Add("td_tipork", tipork);
                dati_BusMarDoc.ListCampiValore.Add("td_anno", anno.ToString());
                dati_BusMarDoc.ListCampiValore.Add("td_serie", serie);
                dati_BusMarDoc.ListCampiValore.Add("td_numord", numero.ToString());
                dati_BusMarDoc.ListCampiValore.Add("td_vers", versione.ToString());
                informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);

                // errArc is shared with the lead and customer lookups and is not cleared
                // afterwards, so a true result may still come back with text in it.
                string contoLead = Offerta.GetLeadByOfferta(codditt, tipork, anno, serie, numero, versione, ref errArc);
                if (!String.IsNullOrEmpty(contoLead))
                {
                    dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                    dati_BusMarDoc.bPrincipale = false;
                    dati_BusMarDoc.ForzaRicerca = false;
                    dati_BusMarDoc.TabellaGestionale = "leads";
                    dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                    dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                    dati_BusMarDoc.ListCampiValore.Add("le_codlead", contoLead.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                }

                string contoCliente = Offerta.GetClienteByOfferta(codditt, tipork, anno, serie, numero, versione, ref errArc);
                // A null or empty customer account just skips the anagra entry.
                if (!String.IsNullOrEmpty(contoCliente))
                {
                    dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                    dati_BusMarDoc.bPrincipale = false;
                    dati_BusMarDoc.ForzaRicerca = false;
                    dati_BusMarDoc.TabellaGestionale = "anagra";
                    dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                    dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                    dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                    dati_BusMarDoc.ListCampiValore.Add("an_conto", contoCliente.ToString());
                    informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                }

              

                string err = "";
                DataTable elencoRighe = null;
                // Article errors go to the local err and are ignored; a false from
                // Offerte_DistinctArticoli only means no artico entries are added.
                ClsMovoff objMovoff = new ClsMovoff();
                if (objMovoff.Offerte_DistinctArticoli(codditt, tipork, anno, serie, numero, versione, out elencoRighe, out err))
                {
                    if (elencoRighe != null)
                    {
                        foreach (DataRow rigaArticolo in elencoRighe.Rows)
                        {
                            dati_BusMarDoc = new Utility.ClsInfoSalvataggio();
                            dati_BusMarDoc.bPrincipale = false;
                            dati_BusMarDoc.ForzaRicerca = false;
                            dati_BusMarDoc.TabellaGestionale = "artico";
                            dati_BusMarDoc.ListCampiValore = new Dictionary<string, string>();
                            dati_BusMarDoc.ListCampiValore.Add("AziendaBusiness", codAzienda);
                            dati_BusMarDoc.ListCampiValore.Add("codditt", codditt);
                            dati_BusMarDoc.ListCampiValore.Add("ar_codart", rigaArticolo["ec_codart"].ToString());
                            informazioniSalvataggio.ListaInfoSalvataggio.Add(dati_BusMarDoc);
                        }
                    }
                }
                #endregion

                return true;
            }
            catch (Exception er)
            {
                // On an exception, the caller's object keeps the header fields and whatever
                // entries were added before the failure.
                errArc = er.ToString();
                return false;
            }
        }
        #endregion
    }
}
