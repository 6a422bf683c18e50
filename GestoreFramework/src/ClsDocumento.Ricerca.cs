/*
 * Finds, filters and reads documents of a category and manages their signed-file and barcode data.
 * The list and table queries first resolve whether the current login may read the category, either
 * through GetPermessoDocumento or through a group right with Lettura "S". They pass that flag to
 * EntityDinamica together with the login, the ditta and the filters. Barcode handling checks each
 * mapping's start, length and type against the barcode string and the category fields, then copies
 * attribute slices into ValoriCorpo. File helpers read and write named fields in ValoriCorpo,
 * detect signed files by extension or XML signature, and remove a signature, which reverses the
 * field updates made when signing. Save wrappers choose the associazione and FE flags and can
 * collect errors as text instead of showing them.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Data;
using System.IO;
using GestoreMessaggi;

using System.Xml.Serialization;
using System.IO;
using Newtonsoft.Json;
using DB;
using System.Data.SqlTypes;

namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Returns true only if every mapping passes. With bVisualizzaMsg false the same checks run
        /// but no message is raised.
        /// </summary>
        public static bool VerificaMappaturaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode, bool bVisualizzaMsg)
        {
            string NomeFunzione = "VerificaMappaturaBarcode";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                TestaCategoria entCategoria = TestaCategoria.GetByPk(iCodiceCategoria);
                // An unknown category code stops the check at once.
                if (entCategoria == null)
                {
                    if(bVisualizzaMsg)
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_CATEGORIA_NON_ESISTE);
                    return false;
                }

                // A null or empty mapping collection counts as invalid, not as trivially valid.
                if (collBarcode == null || collBarcode.Count == 0)
                {
                    if (bVisualizzaMsg)
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_NON_ESISTE);
                    return false;
                }

                foreach (CorpoMappaturaBarcode corpoMappatura in collBarcode)
                {
                    // Each mapping needs a length of at least 1 and a start of at least 0.
                    // Mappings with any other TipoDato pass after these two bounds checks alone.
                    if (corpoMappatura.Lunghezza <= 0)
                    {
                        if (bVisualizzaMsg)
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_NON_CORRETTO, Utility.ClsStrutture.enumTipoErrore.nessuno, corpoMappatura.Valore, corpoMappatura.Note);
                        return false;
                    }

                    if (corpoMappatura.Inizio < 0)
                    {
                        if (bVisualizzaMsg)
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_NON_CORRETTO, Utility.ClsStrutture.enumTipoErrore.nessuno, corpoMappatura.Valore, corpoMappatura.Note);
                        return false;
                    }

                    //Verifica costante
                    if (corpoMappatura.TipoDato == "C")
                    {
                        try
                        {
                            // Constant check example: barcode "AB1234" with Inizio 0, Lunghezza 2
                            // and Valore "AB" passes. If the slice runs past the end, Substring
                            // throws and the catch reports a conversion error.
                            string valore = strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza));
                            if (!valore.Equals(corpoMappatura.Valore))
                            {
                                if (bVisualizzaMsg)
                                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_NON_VALIDO, Utility.ClsStrutture.enumTipoErrore.nessuno, valore, corpoMappatura.Valore);
                                return false;
                            }
                        }
                        catch
                        {
                            if (bVisualizzaMsg)
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_CONVERSIONE_ERRATA, Utility.ClsStrutture.enumTipoErrore.clsExc, strBarcode, Convert.ToString(corpoMappatura.Lunghezza), Convert.ToString(corpoMappatura.Inizio));
                            return false;
                        }
                        continue;
                    }

                    //Verifica attributo
                    if (corpoMappatura.TipoDato == "A")
                    {
                        // The category is loaded again for each attribute mapping, and the field
                        // is matched by NumCampo. If no field matches, the null result throws into
                        // the outer catch, which logs the exception.
                        ClsCategoria entCategoriaCorpo = new ClsCategoria(senderStatico);
                        entCategoriaCorpo.ValorizzaClasseCategoriaByCodice(iCodiceCategoria);
                        CorpoCategoria corpoCategoria = entCategoriaCorpo.CorpoCAT.Find(c => c.NumCampo == corpoMappatura.CodCampo);
                        //se il campo nella categoria è più piccolo del campo del barcode significa che non posso inserire questo 
                        //barcode in quella categoria
                        if (corpoCategoria.Tipo != "V" && corpoCategoria.Lunghezza < corpoMappatura.Lunghezza)
                        {
                            if (bVisualizzaMsg)
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_CORPO_ATTRIBUTO_NON_VALIDO, Utility.ClsStrutture.enumTipoErrore.clsExc, corpoCategoria.Descrizione, corpoCategoria.Lunghezza.ToString(), corpoMappatura.Lunghezza.ToString());
                            return false;
                        }

                        try
                        {
                            // The slice must parse as the field's type. For example, "12X4" fails
                            // for an integer field and the message names the type description.
                            string valore = strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza));
                            if (!Utility.Tipo.ValidaDefaultTipo(corpoCategoria.Tipo, valore))
                            {
                                if (bVisualizzaMsg)
                                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_DATO_NON_VALIDO, Utility.ClsStrutture.enumTipoErrore.nessuno, Utility.Tipo.GetTipoGenericByLettera(corpoCategoria.Tipo).Descrizione, valore);
                                return false;
                            }
                        }
                        catch
                        {
                            if (bVisualizzaMsg)
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_BARCODE_DATO_NON_VALIDO_DETTAGLIO, Utility.ClsStrutture.enumTipoErrore.clsExc, corpoCategoria.Descrizione, strBarcode, Convert.ToString(corpoMappatura.Lunghezza), Convert.ToString(corpoMappatura.Inizio));
                            return false;
                        }
                        // Attribute mappings that pass continue the loop; the method returns true
                        // only after the last mapping.
                        continue;
                    }
                }

                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return false;
            }
        }
        public bool EstraiDatiDaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode)
        {
            string NomeFunzione = "EstraiDatiDaBarcode";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                // Values are copied only after the whole mapping verifies, so an invalid barcode
                // leaves ValoriCorpo unchanged.
                if (VerificaMappaturaBarcode(iCodiceCategoria, iCodiceMappatura, collBarcode, strBarcode))
                {
                    foreach (CorpoMappaturaBarcode corpoMappatura in collBarcode)
                    {
                        // Only attribute mappings are stored; constant parts are checked but not
                        // copied. Each slice goes into the ValoriCorpo entry whose
                        // CorpoCat.NumCampo equals the mapping's CodCampo.
                        if (corpoMappatura.TipoDato == "A")
                        {
                            string valore = strBarcode.Substring(Convert.ToInt32(corpoMappatura.Inizio), Convert.ToInt32(corpoMappatura.Lunghezza));
                            this.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == corpoMappatura.CodCampo).Valore = valore;
                        }
                    }
                }
                else
                {
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return false;
            }
        }
        private static string GetValoreByTipo(string tipo, string valoreDataTable)
        {
            string NomeFunzione = "GetValoreByTipo";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                if (tipo.Equals(Utility.Tipo.GetIntero()))
                {
                    int valIntero = System.Convert.ToInt32(valoreDataTable);
                    return valIntero.ToString();
                }
                else if (tipo.Equals(Utility.Tipo.GetVirgolaMobile()))
                {
                    string valFloat = System.Convert.ToDouble(valoreDataTable).ToString();
                    return valFloat;
                }
                else if (tipo.Equals(Utility.Tipo.GetData()))
                {
                    return System.Convert.ToDateTime(valoreDataTable).ToShortDateString();
                }
                else
                {
                    return valoreDataTable;
                }
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return null;
            }
        }
        public static List<int> GetListaDocumenti(int codCategoria, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            // Category codes of 0 or less return null. Otherwise the chain defaults to AND-joined
            // filters, active revision filters and isSdk false.
            if (codCategoria > 0)
                return GetListaDocumenti(codCategoria, lstFiltri, " AND ");
            else
                return null;
        }
        public bool IsEsisteFileScaricato(string pathCartellaEstratti)
        {
            // The file is looked up by its getNomeFile name inside the given folder, without
            // impersonation.
            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathCartellaEstratti + "\\" + this.getNomeFile(), false))
                return true;
            else
                return false;
        }
        public static List<int> GetAllListaDocumentiByCodDitta(int codCategoria, string CodiceDitta)
        {
            List<int> lstDocumenti = new List<int>();
            // This passes true as the first argument, an empty login and no filters, so no
            // permission lookup is made here, unlike GetListaDocumenti.
            lstDocumenti = DB.EntityDinamica.GetListaIdDoc(true, "", CodiceDitta, codCategoria, null, "", "");
            return lstDocumenti;
        }

        public static List<int> GetListSort(List<int> lstIdDocNotSort,int idCategoria,int idNumCapOrdinamento)
        {
            return DB.EntityDinamica.GetListSort(lstIdDocNotSort,  idCategoria,  idNumCapOrdinamento);
        }

        public static List<int> GetListaDocumenti(int codCategoria, List<Utility.ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR)
        {
            return GetListaDocumenti(codCategoria, lstFiltri, TipoFiltroAndOR, true);
        }

        public static List<int> GetListaDocumenti(int codCategoria, List<Utility.ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bAttivaFiltriRevisione)
        {
            return GetListaDocumenti(codCategoria, lstFiltri, TipoFiltroAndOR, bAttivaFiltriRevisione, false);
        }

        /// <summary>
        /// Returns null when the category is missing, when it has no records (skipped for isSdk),
        /// when the category cannot be loaded, or on an exception. The last two also raise a
        /// message.
        /// </summary>
        public static List<int> GetListaDocumenti(int codCategoria, List<Utility.ClsFiltroGenerico> lstFiltri, string TipoFiltroAndOR, bool bAttivaFiltriRevisione, bool isSdk)
        {
            string NomeFunzione = "GetListaDocumenti";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                string strNomeTabella = string.Empty;
                if (!ControlloEsistenzaCategoria(codCategoria, out strNomeTabella))
                    return null;

                if (!isSdk)
                {
                    if (!ControlloEsistenzaRecordInCategoria(codCategoria))
                        return null;
                }

                int roleCatTop = DB.Parametri.GetTopGriglia();

                ClsCategoria entCategoria = new ClsCategoria(senderStatico);
                if (entCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    bool gruppoDitta = false;
                    bool gruppoTmp = false;

                    // The read flag is set when GetPermessoDocumento returns anything other than
                    // NONE. Otherwise any one of the login's groups with a category right ("C")
                    // whose Lettura is "S" is enough.
                    if (ClsDocumento.GetPermessoDocumento(codCategoria, null, ref gruppoTmp) != Utility.ClsStrutture.enumPermessi.NONE)
                    {
                        gruppoDitta = true;
                    }
                    else
                    {
                        foreach (DB.Gruppi_AssociazioneUtenti entUtenteGruppo in Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login))
                        {
                            DB.DirittiGruppi entTipoOggettoCategoria;

                            entTipoOggettoCategoria = DirittiGruppi.GetByPk(entUtenteGruppo.CodGruppo, "C", codCategoria);
                            if (entTipoOggettoCategoria != null)
                            {
                                if (entTipoOggettoCategoria.Lettura.Equals("S"))
                                    gruppoDitta = true;
                            }
                        }
                    }

                    // The resolved flag, the login and the ditta go to the query together with the
                    // caller's filters and the AND/OR joiner.
                    return DB.EntityDinamica.GetListaIdDoc(gruppoDitta, ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, lstFiltri, "", TipoFiltroAndOR, bAttivaFiltriRevisione);
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_ERRORE_GENERICO, Utility.ClsStrutture.enumTipoErrore.clsExc);
                    return null;
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return null;
            }
        }

        /// <summary>
        /// This resolves read access the same way as GetListaDocumenti but skips the record-count
        /// check. Errors come back in msgErrore, not as raised messages.
        /// </summary>
        public static bool GetDatatableDocumenti(int codCategoria, List<ClsFiltroGenerico> lstFiltri, ref DataTable dtDocumenti, ref string msgErrore)
        {
            string NomeFunzione = "GetDatatableDocumenti";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                string strNomeTabella = string.Empty;
                if (!ControlloEsistenzaCategoria(codCategoria, out strNomeTabella))
                {
                    // An unknown category fills msgErrore with its id and returns false, leaving
                    // dtDocumenti untouched.
                    msgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MESS_CATEGORIA_NON_ESISTE_ID, codCategoria.ToString());
                    return false;
                }

                bool gruppoDitta = false;
                bool gruppoTmp = false;

                if (ClsDocumento.GetPermessoDocumento(codCategoria, null, ref gruppoTmp) != Utility.ClsStrutture.enumPermessi.NONE)
                {
                    gruppoDitta = true;
                }
                else
                {
                    foreach (DB.Gruppi_AssociazioneUtenti entUtenteGruppo in Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login))
                    {
                        DB.DirittiGruppi entTipoOggettoCategoria;

                        entTipoOggettoCategoria = DirittiGruppi.GetByPk(entUtenteGruppo.CodGruppo, "C", codCategoria);
                        if (entTipoOggettoCategoria != null)
                        {
                            if (entTipoOggettoCategoria.Lettura.Equals("S"))
                                gruppoDitta = true;
                        }
                    }
                }

                return DB.EntityDinamica.GetDataTableDocumenti(gruppoDitta, ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, lstFiltri, ref dtDocumenti, ref msgErrore);
            }
            catch (Exception exc)
            {
                msgErrore = exc.ToString();
                return false;
            }
        }

        /// <summary>
        /// Lists the documents whose "Numero Revisione" field equals codDocRevisione0. Null means
        /// the category is missing, empty, could not be loaded, or the search failed.
        /// </summary>
        public static List<int> GetListaRevisioniDocumento(int codCategoria, int codDocRevisione0)
        {
            string NomeFunzione = "GetListaRevisioniDocumento";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                string strNomeTabella = string.Empty;
                if (!ControlloEsistenzaCategoria(codCategoria, out strNomeTabella))
                    return null;

                if (!ControlloEsistenzaRecordInCategoria(codCategoria))
                    return null;

                ClsCategoria entCategoria = new ClsCategoria(senderStatico);
                if (entCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    bool gruppoDitta = false;
                    bool gruppoTmp = false;

                    if (ClsDocumento.GetPermessoDocumento(codCategoria, null, ref gruppoTmp) != Utility.ClsStrutture.enumPermessi.NONE)
                    {
                        gruppoDitta = true;
                    }
                    else
                    {
                        foreach (DB.Gruppi_AssociazioneUtenti entUtenteGruppo in Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login))
                        {
                            // Unlike the category-level check in GetListaDocumenti, the group
                            // right here is read per ditta and group, with no category code.
                            DB.DirittiGruppiDitta entTipoOggettoCategoria;

                            entTipoOggettoCategoria = DirittiGruppiDitta.GetByPk(ClsFramework.CodiceDitta, entUtenteGruppo.CodGruppo);
                            if (entTipoOggettoCategoria != null)
                            {
                                if (entTipoOggettoCategoria.Lettura.Equals("S"))
                                    gruppoDitta = true;
                            }
                        }
                    }

                    // A single equality filter is built. For example, codDocRevisione0 = 15 gives
                    // "Numero Revisione" = "15" with the field's own type.
                    List<Utility.ClsFiltroGenerico> lstFiltriRevisioni = new List<ClsFiltroGenerico>();
                    ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                    DB.StrutturaProspettive corpo = ClsCategoria.GetCorpoDB(entCategoria.CorpoCAT.Find(x => x.Nome.Equals("Numero Revisione")));
                    filtro.NomeFiltro = corpo.Nome;
                    filtro.Operatore = "=";
                    filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpo.Tipo);
                    filtro.Valore = codDocRevisione0.ToString();
                    lstFiltriRevisioni.Add(filtro);

                    return DB.EntityDinamica.GetListaIdDoc(gruppoDitta, ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, lstFiltriRevisioni);
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.MESS_ERRORE_GENERICO, Utility.ClsStrutture.enumTipoErrore.clsExc);
                    return null;
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return null;
            }
        }

        public static DataTable GetDataTable(int codCategoria, List<Utility.ClsFiltroGenerico> listaFiltri)
        {
            string NomeFunzione = "GetDataset";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                bool gruppoDitta = false;
                bool gruppoTmp = false;

                // The access test matches the one in GetListaRevisioniDocumento, using the
                // ditta-level group right. If it fails, the method returns null without querying.
                if (ClsDocumento.GetPermessoDocumento(codCategoria, null, ref gruppoTmp) != Utility.ClsStrutture.enumPermessi.NONE)
                {
                    gruppoDitta = true;
                }
                else
                {
                    foreach (DB.Gruppi_AssociazioneUtenti entUtenteGruppo in Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login))
                    {
                        DB.DirittiGruppiDitta entTipoOggettoCategoria;

                        entTipoOggettoCategoria = DirittiGruppiDitta.GetByPk(ClsFramework.CodiceDitta, entUtenteGruppo.CodGruppo);
                        if (entTipoOggettoCategoria != null)
                        {
                            if (entTipoOggettoCategoria.Lettura.Equals("S"))
                                gruppoDitta = true;
                        }
                    }
                }

                if (gruppoDitta)
                {
                    string strCampiSelect = string.Empty;
                    // Only visible fields enter the select list, each bracketed. For example,
                    // visible fields A and B give "[A], [B]" once the trailing ", " is cut.
                    foreach (CorpoCategoria corpo in CorpoCategoria.GetByCodice(codCategoria))
                    {
                        if (corpo.Visibile)
                            strCampiSelect += "[" + corpo.Nome + "], ";
                    }
                    strCampiSelect = strCampiSelect.Substring(0, strCampiSelect.Length - 2);

                    string strIdMaster = string.Empty;

                    ClsCategoria entCategoria = new ClsCategoria(senderStatico);
                    if (entCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                    {
                        // A second, separate permission check for the category decides
                        // gruppoPassato. NONE passes false and any other value passes true.
                        Utility.ClsStrutture.enumPermessi permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, Utility.ClsStrutture.enumTipoDiOggetto.CATEGORIA, codCategoria);

                        bool gruppoPassato = true;
                        if (permesso == Utility.ClsStrutture.enumPermessi.NONE)
                        {
                            gruppoPassato = false;
                        }
                        return DB.EntityDinamica.GetCategoria(false, codCategoria, listaFiltri, string.Empty, strCampiSelect, " AND ", gruppoPassato, ClsFramework.Login, codCategoria, out strIdMaster);
                    }
                }

                // Null here means either the read check failed or the category could not be
                // loaded; no message is raised in either case.
                return null;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, exc.ToString(), Utility.ClsStrutture.enumTipoErrore.clsExc);
                return null;
            }
        }
        /// <summary>
        /// Builds one filter per category field, carrying only the name and type, with no operator
        /// or value.
        /// </summary>
        public static List<ClsFiltroGenerico> GetListaFiltri(int codCategoria)
        {
            List<ClsFiltroGenerico> listaFiltri = new List<ClsFiltroGenerico>();
            foreach (CorpoCategoria corpo in CorpoCategoria.GetByCodice(codCategoria))
            {
                Utility.ClsFiltroGenerico filtro = new Utility.ClsFiltroGenerico();
                filtro.NomeFiltro = corpo.Nome;
                filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpo.Tipo);
                listaFiltri.Add(filtro);

            }
            return listaFiltri;
        }
        /// <summary>
        /// The copies are new objects with the same Valore and the same shared CorpoCat. Changing
        /// Valore on them leaves this.ValoriCorpo as it was, which AggiornaFirmato and
        /// DeleteFirmato rely on.
        /// </summary>
        private List<ValoriCorpoDocumento> GetListaFiltriValori()
        {
            List<ValoriCorpoDocumento> listaFiltriValori = new List<ValoriCorpoDocumento>();
            foreach (ValoriCorpoDocumento corpo in this.ValoriCorpo)
            {
                ValoriCorpoDocumento valFiltro = new ValoriCorpoDocumento(this.senderPerGestore);
                valFiltro.Valore = corpo.Valore;
                valFiltro.CorpoCat = corpo.CorpoCat;
                listaFiltriValori.Add(valFiltro);
            }
            return listaFiltriValori;
        }



        /// <summary>
        /// Returns the PathFile field value. Without ValoriCorpo, or when the field is absent, the
        /// exception is swallowed and "" is returned.
        /// </summary>
        public string GetPathNomeFile()
        {
            string filePath = "";
            try
            {
                if (this.ValoriCorpo != null)
                {
                    filePath = this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore;
                }
            }
            catch (Exception exc)
            {
            }
            return filePath;
        }

        public void SetNomeFile(string nomefile)
        {
            // Outside duplication the original name is always overwritten. During duplication it
            // is set only while still null or empty, so a name carried over by the copy is kept.
            if (!isFromDuplicazione)
            {
                if (this.ValoriCorpo != null)
                {
                    this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomefile;
                }
            }
            else
            {
                if (this.ValoriCorpo != null)
                {
                    ValoriCorpoDocumento cat=this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                    if(cat!=null && String.IsNullOrEmpty(cat.Valore))
                    {
                        this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = nomefile;
                    }

                }
            }

        }

        /// <summary>
        /// Returns "" both when ValoriCorpo is null and when the field is not present.
        /// </summary>
        public string GetNomeFileOriginale()
        {
            if (this.ValoriCorpo != null)
            {
                ValoriCorpoDocumento cat=this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                if (cat!=null)
                    return cat.Valore;
            }
            return "";
        }

        /// <summary>
        /// Copies the signed file into the work-folder path. Only on success is that path recorded
        /// in PathCompletoFileDowloadFirmato.
        /// </summary>
        public bool DowloadFileFirmato()
        {
            if ( DowloadFileFirmato(this.PathCompletoFileFirmato, this.GetPath_File_Firmato_Appggio(),false))
            {
                this.PathCompletoFileDowloadFirmato = this.GetPath_File_Firmato_Appggio();
                return true;
            }
            else
                return false;
                
        }

        private string GetPath_File_Firmato_Appggio()
        {
            // Keeps the signed file's name inside the GetPath_APPOGGIO folder. For example,
            // "...\x.pdf.p7m" maps to GetPath_APPOGGIO() + "\x.pdf.p7m".
            return GetPath_APPOGGIO() + "\\" + System.IO.Path.GetFileName(PathCompletoFileFirmato);
        }
        

        /// <summary>
        /// Saves with messages suppressed and returns them as text. The message type is switched to
        /// none and the error list is cleared, so only this save's errors are collected. Both are
        /// restored or cleared afterwards.
        /// </summary>
        public bool SalvaDocumentoNoMessaggiVideo(ref string strErrori)
        {
            Utility.ClsStrutture.enumMessaggeType tipoMessaggioSaved;
            tipoMessaggioSaved = ClsGestioneMessaggi.TipoMessaggio;

            ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.nessuno;


            GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            bool esito = SalvaDocumento();

            List<GestoreMessaggi.ClsErrore> lstErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
            if (lstErrori != null)
            {
                foreach (GestoreMessaggi.ClsErrore errore in lstErrori)
                {
                    // Each description is appended with a trailing newline after any text the
                    // caller already put in strErrori.
                    strErrori = strErrori + errore.Descrizione + System.Environment.NewLine;
                }
            }
            GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = tipoMessaggioSaved;

            return esito;
        }
        public bool SalvaDocumento()
        {
            return SalvaDocumento(false, false);
        }
        public bool SalvaDocumento(out string strMsg)
        {
            return SalvaDocumento(false, false, out strMsg);
        }
        /// <summary>
        /// Both FE entry points call the same overload with FromFE true and no deferred
        /// association.
        /// </summary>
        public bool SalvaDocumentoByFE()
        {
            return SalvaDocumento(false, true);
        }
        public bool SalvaDocumentoFE()
        {
            return SalvaDocumento(false, true);
        }
        
        public bool SalvaDocumento(bool bAssociazioneDifferita)
        {
            return SalvaDocumento(bAssociazioneDifferita, false);
        }
        /// <summary>
        /// An empty path means the document's own file. The signed flags are only ever set to true
        /// here and are never cleared.
        /// </summary>
        public bool IsFileFirmato(string pathfile, bool bImpersonator)
        {
            string NomeFunzione = "IsFileFirmato";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            string strExt = "";

            if (String.IsNullOrEmpty(pathfile))
            {
                pathfile = this.pathCompletoFile;
            }
            if (GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathfile, out strExt))
            {
                // The extension test is case-sensitive: ".p7m" and ".tsd" match, while ".P7M"
                // falls through to the XML check.
                if (strExt.Equals(".p7m") || strExt.Equals(".tsd"))
                {
                    IsFirmato = true;
                    return true;
                }
                else if (IsXmlFileFirmato(pathfile, bImpersonator))
                {
                    IsXmlFirmato = true;
                    this.IsFirmato = true;
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Only files whose extension lowercases to ".xml" are verified; anything else returns
        /// false. The verifier's error message is discarded.
        /// </summary>
        public bool IsXmlFileFirmato(string pathCompletoFile, bool bImpersonator)
        {
            string NomeFunzione = "IsXmlFileFirmato";
            string Chiamante = GetChiamante(NomeClasse, NomeFunzione);

            string strExt = "";
            string messaggioerrore = "";
            string pathFileDaVerificare = pathCompletoFile;
            if (GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileDaVerificare, out strExt) && strExt.ToLower().Equals(".xml"))
            {
                // The two existence checks only choose the impersonation flag. The second check
                // overrides the first, so a file visible with impersonation is verified with it,
                // and a file visible to neither check keeps the caller's flag.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathCompletoFile, false))
                {
                    pathCompletoFile = this.PathCompletoFile;
                    bImpersonator = false;
                }
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathCompletoFile, true))
                {
                    pathCompletoFile = this.PathCompletoFile;
                    bImpersonator = true;
                }

                if (ClsDigitalSign.ChekFileFirmatoXML(pathFileDaVerificare, bImpersonator, ref messaggioerrore))
                {

                    return true;
                }
            }
            return false;
        }

        public bool DeleteFirmato()
        {
            return DeleteFirmato(false);
        }
        public bool DeleteFirmatoByFE()
        {
            return DeleteFirmato(true);
        }
        /// <summary>
        /// Removes the signed copy and resets the signature fields, reversing AggiornaFirmato. It
        /// refuses when signature archiving is not allowed or when the document is tied to lots
        /// that are not open.
        /// </summary>
        private bool DeleteFirmato(bool FromFE)
        {
            if (!ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita())
                return false;

            //se l'archiviazione è consentita per i lotti chiusi, 
            //devo controllare se il file è stato spedito oppure no
            if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento)))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, null, clsErrori.enumTipoErrore.MESS_ERRORE_ACCESSO_ATTRIBUTI_NON_CONCESSO);
                return false;
            }

            try
            {
                // An FE document may have its signature removed only through DeleteFirmatoByFE.
                if (this.isFE)
                {
                    if (!FromFE)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, null, clsErrori.enumTipoErrore.MESSAGGIO_FE_MODIFICA_NEGATA, Utility.ClsStrutture.enumTipoErrore.clsExc);
                        return false;
                    }
                }
                string fileFirmato = "";
                
                fileFirmato = this.PathCompletoFileFirmato;

                // An empty signed-file path skips the deletion and still resets the fields. A
                // failed deletion stops before any field is touched.
                if (fileFirmato != string.Empty)
                {
                    if (!GestoreFiles.ClsGestoreFiles.DeleteFile(fileFirmato, true))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, null, clsErrori.enumTipoErrore.MESS_ERRORE_CANCELLAZIONE_FILE, Utility.ClsStrutture.enumTipoErrore.clsExc);
                        return false;
                    }
                }


                List<ClsFiltroGenerico> lstFiltri = GetFiltri();

                //Lista delle caratteristiche corpo separati da valori
                List<ValoriCorpoDocumento> lstCampidaCat = new List<ValoriCorpoDocumento>();

                List<ValoriCorpoDocumento> lstCampidaWeb = GetListaFiltriValori();


                // Works on the copy from GetListaFiltriValori: FirmaDigitale becomes "N" and the
                // expiry date goes back to its default. A missing field throws into the catch,
                // which returns false.
                lstCampidaWeb.Find(c => c.CorpoCat.Nome.Equals("FirmaDigitale")).Valore = "N";

                ValoriCorpoDocumento valDataScad = lstCampidaWeb.Find(c => c.CorpoCat.Nome.Equals("Data scadenza certificato"));
                valDataScad.Valore = valDataScad.CorpoCat.ValDefault;

                ValoriCorpoDocumento valDitta = lstCampidaWeb.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                ValoriCorpoDocumento valIdCampo = lstCampidaWeb.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));

                // CodiceDitta and IdCampo are left out of the update, as in AggiornaFirmato.
                lstCampidaWeb.Remove(valDitta);
                lstCampidaWeb.Remove(valIdCampo);


                List<DB.ClsValoriCorpoCategoria> lstValoricampi;
                lstValoricampi = GetListValoriCorpoCategoria(lstCampidaWeb);

                //le operazioni avvengono sui dati di produzione 
                DB.EntityDinamica.UpdateTabDinamica(Convert.ToInt32(IdCategoria), lstValoricampi, lstFiltri);

                // ELIMINAZIONE_FIRMA is logged only after the table update returns without
                // throwing.
                ClsGDPR_Log.InsertLogEvento(Utility.ClsStrutture.enumEventoLog.ELIMINAZIONE_FIRMA, IdCategoria.Value, idDocumento.Value, Utility.ClsStrutture.enumEventoLogNote.nessuna);

                return true;
            }
            catch (Exception exc)
            {
                // Exceptions are swallowed and reported only as false, even after the file has
                // been deleted.
                return false;
            }
        }
    }
}
