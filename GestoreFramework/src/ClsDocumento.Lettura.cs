/*
 * Loads and checks documents stored in a category's dynamic table. It validates categories, works
 * out a user's effective permission on a document, and builds a ClsDocumento from a record or from
 * the category defaults. Each load passes through GetPermessoDocumento, and loading a new document
 * can prefill fields from an Outlook item. It also computes rule-based file names for the rows of
 * a category table. All of it reads the shared session in ClsFramework (Login, CodiceDitta,
 * IsAmministratore). Failures are reported through ClsGestioneMessaggi and come back as false,
 * null or enumPermessi.Nessuno rather than as exceptions.
 */
using AccessoDB;
using ChilkatWrapper;
using DB;
using GestoreFiles;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Newtonsoft.Json;
using Utility;


namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        /// <summary>
        /// Looks up the category by key and then looks it up again by that category's description.
        /// It returns false when the description resolves to a different code
        /// (CategoriaGiaPresente) or to nothing (CategoriaAssente). For example, if code 5 has a
        /// description that GetByDescrizione resolves to code 7, the result is false.
        /// </summary>
        private static bool ControlloEsistenzaCategoria(int codCategoria, out string NomeCategoria)
        {


            const string NomeMetodo = "ControlloEsistenzaCategoria";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Assigned before the try so the out parameter has a value on every path, including
            // the exception path.
            NomeCategoria = String.Empty;

            try
            {
                var objCategoria = TestataProspettiva.GetByPk(codCategoria);
                if (objCategoria != null)
                {
                    var objCategoriaPresente = TestataProspettiva.GetByDescrizione(objCategoria.Descrizione);
                    if (objCategoriaPresente != null)
                    {
                        NomeCategoria = objCategoriaPresente.Descrizione;
                        if (objCategoria.Codice != objCategoriaPresente.Codice)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.CategoriaGiaPresente, ClsStrutture.enumTipoErrore.Normale, new[] { objCategoria.Descrizione });
                            return false;
                        }
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Utility.clsErrori.enumTipoErrore.CategoriaAssente, ClsStrutture.enumTipoErrore.Normale, new[] { objCategoria.Descrizione });
                        return false;
                    }
                }

                // Also reached when GetByPk finds no category for the code, so an unknown code
                // passes this check with NomeCategoria left empty.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.Eccezione);
                return false;
            }
        }

        /// <summary>
        /// Same check with the error message enabled.
        /// </summary>
        private static bool ControlloEsistenzaRecordInCategoria(int codCategoria)
        {
            return ControlloEsistenzaRecordInCategoria(codCategoria, true);
        }

        /// <summary>
        /// Loads the category and asks ClsCategoria's own record check, restricted to the current
        /// company, for an answer. It returns false only when the category loads and that check
        /// answers false, or on an exception. If the category cannot be loaded, the result is true.
        /// </summary>
        public static bool ControlloEsistenzaRecordInCategoria(int codCategoria, bool bVieMsg)
        {

            const string NomeMetodo = "ControlloEsistenzaRecordInCategoria";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                var objCategoria = new ClsCategoria(senderStatico);
                if (objCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                {

                    var filtri = new List<ClsFiltroGenerico>();

                    var objFiltro = new ClsFiltroGenerico();
                    // The filter takes the real column name and type letter from the category's
                    // body definition, so it follows however that category's table names and types
                    // the company column.
                    var corpoCodiceDitta = objCategoria.GetCorpoByNomeColonna("CodiceDitta");
                    objFiltro.NomeFiltro = corpoCodiceDitta.Nome;
                    objFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCodiceDitta.Tipo);
                    objFiltro.Operatore = "=";
                    objFiltro.Valore = ClsFramework.CodiceDitta;

                    filtri.Add(objFiltro);
                    if (!objCategoria.ControlloEsistenzaRecordInCategoria(false, 1, filtri,
                            " AND ", null, String.Empty))
                    {
                        // With bVieMsg false the caller gets the false result silently and must
                        // report it itself.
                        if (bVieMsg)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                             Utility.clsErrori.enumTipoErrore.EliminazioneCategoriaFallita, ClsStrutture.enumTipoErrore.Normale,
                                                             new[] { objCategoria.TestataCAT.Descrizione });
                        }
                        
                        return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.Eccezione);
                return false;
            }
        }


        /// <summary>
        /// The effective permission has three sources. An administrator always gets
        /// ControlloTotale. Otherwise the category permission from ClsSecurity applies, and for a
        /// saved document without total control the per-document extended permission replaces it.
        /// The result is also stored in documento.permessoDoc, and bPermessoEsteso tells whether
        /// the extended value was kept.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoDocumento(int codCategoria, ClsDocumento documento, ref bool bPermessoEsteso)
        {


            const string NomeMetodo = "GetPermessoDocumento";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);
            

            // Reset before the try so the flag reads false on the administrator path and after an
            // exception.
            bPermessoEsteso = false;

            try
            {
                if (ClsFramework.IsAmministratore)
                {
                    if (documento != null)
                    {
                        documento.permessoDoc = ClsStrutture.enumPermessi.ControlloTotale;
                    }
                    return ClsStrutture.enumPermessi.ControlloTotale;
                }

                var permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, ClsStrutture.enumTipoDiOggetto.Categoria, codCategoria);

                if (documento != null)
                {
                    documento.permessoDoc = permesso;
                    if (documento.IdDocumento > 0 && permesso != ClsStrutture.enumPermessi.ControlloTotale)
                    {
                        // The extended permission is keyed on login, category and document id,
                        // with no company argument.
                        documento.permessoDoc = DB.EntityDinamica.GetPermessoEsteso(ClsFramework.Login, codCategoria, documento.idDocumento.Value);
                        bPermessoEsteso = true;

                        // An extended result of Nessuno means no per-document grant, so the
                        // category permission is restored.
                        if (documento.permessoDoc == ClsStrutture.enumPermessi.Nessuno)
                        {
                            documento.permessoDoc = permesso;
                            bPermessoEsteso = false;
                        }

                        // An extended Lettura never lowers a category Scrittura. Example: category
                        // Scrittura and extended Lettura gives Scrittura with the flag false.
                        // Category Lettura and extended Scrittura gives Scrittura with the flag
                        // true.
                        if (documento.permessoDoc == ClsStrutture.enumPermessi.Lettura && permesso == ClsStrutture.enumPermessi.Scrittura)
                        {
                            documento.permessoDoc = permesso;
                            bPermessoEsteso = false;
                        }

                        return documento.permessoDoc;
                    }
                }

                // Reached when documento is null, unsaved (IdDocumento 0 or less) or already has
                // ControlloTotale. In these cases the category permission is the answer.
                return permesso;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                                                 ClsStrutture.enumTipoErrore.Eccezione);
                // An exception maps to the most restrictive permission.
                return ClsStrutture.enumPermessi.Nessuno;
            }
        }



        
        /// <summary>
        /// Permission by ids, with no ClsDocumento at hand. ControlloTotale and id 0 return the
        /// category permission directly. A positive id loads the document (messages on, no view
        /// log), so the administrator and extended-permission rules are applied inside
        /// GetDocumentoById.
        /// </summary>
        public static ClsStrutture.enumPermessi GetPermessoDocumento(int codCategoria, int idDocumento)
        {


            const string NomeMetodo = "GetPermessoDocumento";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);
            

            try
            {
                var permesso = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta, ClsStrutture.enumTipoDiOggetto.Categoria, codCategoria);

                if (permesso == ClsStrutture.enumPermessi.ControlloTotale) return permesso;

                if (idDocumento == 0)
                {
                    return permesso;
                }
                if (idDocumento > 0)
                {
                    var objDocumento = GetDocumentoById(codCategoria, idDocumento, false);

                    return objDocumento.permessoDoc;

                }
                
                // A negative id falls through to the plain category permission.
                return permesso;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                                                 ClsStrutture.enumTipoErrore.Eccezione);
                return ClsStrutture.enumPermessi.Nessuno;
            }
        }


        
        /// <summary>
        /// Replaces the document's file with the one at PathFile, then saves. Any save errors are
        /// appended to MsgError, one description per line. MsgError is appended to, never cleared,
        /// so the caller decides its starting content.
        /// </summary>
        public bool AggiornaFileDocumento(string PathFile, bool bImpersonate, bool bMantieniFileOriginale,ref string MsgError)
        {
            try
            {
                LoadStreamFromfile(PathFile, bImpersonate);
                PathCompletoFile = PathFile;
                PathCompletoFileDowload = PathFile;

                var nomeFile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                SetNomeFile(nomeFile);
                MantieniFileOriginale = bMantieniFileOriginale;
                // The message type is switched to Errore and the error list is emptied so that
                // only errors raised by this save are collected. The previous type is then put
                // back on the failure path.
                var oldmt= ClsGestioneMessaggi.TipoMessaggio;
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.Errore;
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                if (!SalvaDocumento())
                {
                   List<ClsErrore> lst= ClsGestioneMessaggi.GetListaMessaggiErrore();
                    if (lst != null) { 
                        foreach (var item in lst)
                        {
                            MsgError += item.Descrizione + System.Environment.NewLine;
                        }
                    }
                    // Clears the collected errors so they are not shown again through
                    // ClsGestioneMessaggi after being copied into MsgError.
                    ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                    ClsGestioneMessaggi.TipoMessaggio = oldmt;
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                // The exception text follows whatever MsgError already held.
                MsgError = MsgError+ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Id 0 asks for a new, unsaved document built from the category defaults.
        /// </summary>
        public static ClsDocumento GetDocumentoById(int codCategoria)
        {
            return GetDocumentoById(codCategoria, 0);
        }

        /// <summary>
        /// Defaults for the shorter overloads: current company, messages on, view log off.
        /// </summary>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento)
        {
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, true, false);
        }

        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, bool bLog)
        {
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, true, bLog);
        }

        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, bool bMessaggi, bool bLog)
        {
            return GetDocumentoById(codCategoria, codDocumento, ClsFramework.CodiceDitta, bMessaggi, bLog);
        }

        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, string codiceDitta, bool bMessaggi, bool bLog)
        {
            return GetDocumentoById(codCategoria, codDocumento, codiceDitta, bMessaggi, null, bLog);
        }


        /// <summary>
        /// Central loader. It loads the category definition, and for a non-zero id it reads the
        /// single matching record of the given company. It builds one ValoriCorpo entry per
        /// category field, reads the signature and extraction-lock columns, then applies
        /// permissions, FE flags, historical status and protocol defaults. It returns null when the
        /// category, the record or a required column cannot be read.
        /// </summary>
        public static ClsDocumento GetDocumentoById(int codCategoria, int codDocumento, string codiceDitta, bool bMessaggi, ClsOutlook _objOutlook, bool bLog)
        {


            const string NomeMetodo = "GetDocumentoById";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);

            var nomeCategoria = string.Empty; //serve x messaggio errore
            DataTable dt = null;


            try
            {
                var objCategoria = new ClsCategoria(senderStatico);
                if (objCategoria.ValorizzaClasseCategoriaByCodice(codCategoria))
                {
                    nomeCategoria = objCategoria.TestataCAT.Descrizione;
                    // For id 0 no query runs and dt stays null, so every later step guarded by dt
                    // or codDocumento is skipped.
                    if (codDocumento != 0)
                    {
                        var listFiltri = new List<ClsFiltroGenerico>();

                        var objFiltroCodiceDitta = new ClsFiltroGenerico();
                        var corpoCodiceDitta = objCategoria.GetCorpoByNomeColonna("CodiceDitta");
                        objFiltroCodiceDitta.NomeFiltro = corpoCodiceDitta.Nome;
                        objFiltroCodiceDitta.Tipo = Tipo.GetTipoGenericByLettera(corpoCodiceDitta.Tipo);
                        objFiltroCodiceDitta.Operatore = "=";
                        objFiltroCodiceDitta.Valore = codiceDitta;
                        listFiltri.Add(objFiltroCodiceDitta);

                        var objFiltroId = new ClsFiltroGenerico();
                        var corpoId = objCategoria.GetCorpoByNomeColonna("IdCampo");
                        objFiltroId.Tipo = Tipo.GetTipoGenericByLettera(corpoId.Tipo);
                        objFiltroId.NomeFiltro = corpoId.Nome;
                        objFiltroId.Operatore = "=";
                        objFiltroId.Valore = codDocumento.ToString();
                        listFiltri.Add(objFiltroId);

                        // The company and IdCampo filters are joined with AND, so one row is
                        // expected.
                        dt = objCategoria.GetRecordCategoria(false, 0, listFiltri, " AND ", null, string.Empty);

                        if (dt.Rows.Count <= 0)
                        {
                            if (bMessaggi)
                            {
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                             Utility.clsErrori.enumTipoErrore.DocumentoNonPresente, ClsStrutture.enumTipoErrore.Normale,
                                                             new[] { nomeCategoria });
                            }
                            return null;
                        }

                        // More than one row for the same id is always reported, whatever bMessaggi
                        // says.
                        if (dt.Rows.Count > 1)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                            Utility.clsErrori.enumTipoErrore.PiuDocConId, ClsStrutture.enumTipoErrore.Normale,
                                                            new string[] { });
                            return null;
                        }
                    }

                    // The category is loaded a second time here to copy versioning, protocol and
                    // encryption settings onto the document. Protocol type and series are copied
                    // only when they are not null.
                    var documento = new ClsDocumento(senderStatico) { IdDocumento = codDocumento, IdCategoria = codCategoria };

                    if (documento.idCategoria != null)
                    {

                        var objcategoria = new ClsCategoria(senderStatico);
                        objcategoria.ValorizzaClasseCategoriaByCodice(documento.idCategoria.Value);

                        documento.gestisciRevisioni = objcategoria.TestataCAT.Versioning;

                        if (objcategoria.TestataCAT.TipoProtocollo != null)
                            documento.TipoProtocollo = objcategoria.TestataCAT.TipoProtocollo;
                        if (objcategoria.TestataCAT.SerieProtocollo != null)
                            documento.SerieProtocollo = objcategoria.TestataCAT.SerieProtocollo;
                        documento.AmmettiCambioProtocollo = objcategoria.TestataCAT.AmmettiCambioProtocollo;
                        documento.IsCategoriaCriptata = objcategoria.TestataCAT.DocumentiCriptati;
                    }


                    var valoriDocumento = new List<ValoriCorpoDocumento>();

                    // Values follow CorpoCAT order. A new document takes each field's ValDefault,
                    // and an existing one converts the record column of the same name through
                    // GetValoreByTipo.
                    foreach (var corpo in objCategoria.CorpoCAT)
                    {
                        var objValorecampoDoc = new ValoriCorpoDocumento(senderStatico);
                        if (codDocumento == 0)
                        {
                            objValorecampoDoc.Valore = corpo.ValDefault;
                        }
                        else
                        {
                            objValorecampoDoc.Valore = GetValoreByTipo(corpo.Tipo, dt.Rows[0][corpo.Nome].ToString());
                        }
                        // The literal "01/01/1800" is replaced with today's date as a
                        // culture-dependent short date string.
                        if (objValorecampoDoc.Valore == "01/01/1800") objValorecampoDoc.Valore = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();

                        objValorecampoDoc.CorpoCat = corpo;
                        valoriDocumento.Add(objValorecampoDoc);
                    }
                    documento.ValoriCorpo = valoriDocumento;

                    if (codDocumento != 0)
                    {
                        // Both dates are parsed with Convert.ToDateTime under the current culture.
                        documento._DataCreazioneCompleto = Convert.ToDateTime(dt.Rows[0]["DataCreazione"].ToString());
                        documento._DataUltimaModificaCompleto = Convert.ToDateTime(dt.Rows[0]["DataUltimaModifica"].ToString());
                    }
                    // Each of the following try blocks reads one column. If the column is missing
                    // or unreadable, the method returns null and, when bMessaggi is set, raises
                    // ErrNomeCampo naming that column.
                    try
                    {
                        if ((dt != null) && (dt.Rows.Count > 0))
                        {
                            // Signed only when the column holds exactly "S".
                            documento.IsFirmato = dt.Rows[0]["FirmaDigitale"].ToString().Equals("S");
                            documento.IsXmlFirmato = documento.IsXmlFileFirmato(documento.PathCompletoFile, true);
                        }
                    }
                    catch
                    {
                        if (bMessaggi)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                            Utility.clsErrori.enumTipoErrore.ErrNomeCampo, ClsStrutture.enumTipoErrore.Normale,
                                                            new[] { "FirmaDigitale" });
                        }
                        return null;
                    }
                    //ENTITY BLOCCO FILE ESTRATTO

                    var utenteFileEstratto = string.Empty;
                    var pathCartellaEstratti = string.Empty;
                    var dataFileEstratto = string.Empty;


                    try
                    {
                        if ((dt != null) && (dt.Rows.Count > 0))
                        {
                            utenteFileEstratto = dt.Rows[0]["UtenteFileEstratto"].ToString().Trim();
                        }
                    }
                    catch
                    {
                        if (bMessaggi)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                            Utility.clsErrori.enumTipoErrore.ErrNomeCampo, ClsStrutture.enumTipoErrore.Normale,
                                                            new[] { "UtenteFileEstratto" });
                        }
                        return null;
                    }

                    try
                    {
                        if ((dt != null) && (dt.Rows.Count > 0))
                        {
                            pathCartellaEstratti = dt.Rows[0]["PathFileEstratto"].ToString();
                        }
                    }
                    catch
                    {
                        if (bMessaggi)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                            Utility.clsErrori.enumTipoErrore.ErrNomeCampo, ClsStrutture.enumTipoErrore.Normale,
                                                            new[] { "PathFileEstratto" });
                        }
                        return null;
                    }

                    try
                    {
                        if ((dt != null) && (dt.Rows.Count > 0))
                        {
                            // Normalised to a short date string here and parsed back into a
                            // DateTime when the lock is set below.
                            dataFileEstratto = Convert.ToDateTime(dt.Rows[0]["DataFileEstratto"].ToString()).ToShortDateString();
                        }
                    }
                    catch
                    {
                        if (bMessaggi)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                            Utility.clsErrori.enumTipoErrore.ErrNomeCampo, ClsStrutture.enumTipoErrore.Normale,
                                                            new[] { "DataFileEstratto" });
                        }
                        return null;
                    }

                    // The document counts as locked by extraction only when user, folder and date
                    // are all non-empty.
                    if (!string.IsNullOrEmpty(utenteFileEstratto) &&
                        !string.IsNullOrEmpty(pathCartellaEstratti) &&
                        !string.IsNullOrEmpty(dataFileEstratto)
                    )
                    {
                        documento.isLockFileEstratto = true;
                        documento.utenteFileEstratto = utenteFileEstratto;
                        documento.dataFileEstratto = Convert.ToDateTime(dataFileEstratto);
                        documento.pathCartellaEstratti = pathCartellaEstratti;
                    }

                    //SE è un documento si buca qui
                    if (codDocumento != 0)
                    {
                        var permesso = false;
                        // The shared permission rules fill documento.permessoDoc.
                        GetPermessoDocumento(codCategoria, documento, ref permesso);
                        // Unless the session bypasses the check, a document with no permission is
                        // replaced by an empty template (a recursive id-0 load) that carries the
                        // requested id and Nessuno. The caller then gets the field layout but no
                        // record data. The template is loaded for the current company, not for
                        // codiceDitta.
                        if (!ClsFramework.IsBypassControlliDocFascicoli && (documento.permessoDoc == ClsStrutture.enumPermessi.Nessuno && codDocumento > 0))
                        {
                            var objReturn = GetDocumentoById(codCategoria, 0, bLog);
                            objReturn.IdDocumento = codDocumento;
                            objReturn.permessoDoc = ClsStrutture.enumPermessi.Nessuno;
                            if (bMessaggi)
                            {
                                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                                                                Utility.clsErrori.enumTipoErrore.PermessoNonSufficiente,
                                                                ClsStrutture.enumTipoErrore.Normale,
						 new string[] { });
                            }
                            return objReturn;
                        }

                        documento.BusSalvataggio = ClsInfoBus.Get(codDocumento, codCategoria);

                        documento.Fascicolo = CorpoFascicolo.GetByDocumento(codCategoria, codDocumento);

                        //Verifica se documento FE
                        ClsFE_Consolle consolle = new ClsFE_Consolle();
                        // A console record for this category and document marks it as FE.
                        consolle = consolle.GetByPkDocumento(documento.idCategoria, documento.idDocumento);
                        documento.IsFE = consolle != null;

                        ClsFE_Consolle_Notifiche_Passive_Collection pec = new ClsFE_Consolle_Notifiche_Passive_Collection();
                        pec = ClsFE_Consolle_Notifiche_Passive.GetByPkDocumento(documento.idCategoria, documento.idDocumento);
                        documento.IsPecFE_Passiva = pec != null;

                        if (!documento.isFE)
                        {
                           var paramPerFE=  ClsParametri.GetRecordParametri();
                            // Without the parameter the passive FE category id is 0, so only a
                            // category with id 0 would match.
                            var idCatPassiva = paramPerFE.idCategoriaFePassive.HasValue ? paramPerFE.idCategoriaFePassive.Value : 0;
                            
                            if (documento.idCategoria == idCatPassiva)
                            {
                                documento.IsFEPassiva = true;
                            }
                        }

                        // Both flags are reset first so they stay false for non-FE documents.
                        documento.isFE_Arc_Manuale = false;
                        documento.IsFE_Stato_Modificabile = false;
                        if (documento.isFE)
                        {
                            documento.isFE_Arc_Manuale = (consolle.TipoArchiviazione == "M");


                            //Verifico se e' possibile modificare una fattura in stato archiviato o firmato

                            var sValore = "";
                            // Modifying a signed or archived invoice is allowed only when the
                            // customisation parameter exists and equals "S", case-insensitively.
                            // Even then it applies only in state ARC or FIR.
                            if ((ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FatturaFirmataAbilitaModifica, ClsFramework.CodiceDitta, ClsFramework.Login, out sValore)))
                            {



                                if (sValore.Trim().ToLower() == "S".ToLower())
                                {
                                    documento.IsFE_Stato_Modificabile = consolle.StatoCodice == "ARC" || consolle.StatoCodice == "FIR";
                                }
                            }
                            
                        }
                        // A second FE test through the notifications table. A document marked FE
                        // here keeps the manual-archive and modifiable flags at false, because
                        // those were computed above.
                        if (!documento.IsFE)
                        {
                            ClsFE_Consolle_Notifiche consNot = new ClsFE_Consolle_Notifiche();
                            consNot = consNot.GetByPkDocumento(documento.idCategoria, documento.idDocumento);
                            documento.IsFE = consNot != null;
                        }


                        // The name is extracted only when NomeFileOriginale is blank and PathFile
                        // is not.
                        if ((dt != null) && (dt.Rows.Count > 0) && dt.Rows[0]["NomeFileOriginale"].ToString().Trim().Equals(string.Empty) && !dt.Rows[0]["PathFile"].ToString().Trim().Equals(string.Empty))
                        {
                            var nomeF = "";

                            ClsGestoreFiles.TrovaNomeFileInPath(dt.Rows[0]["PathFile"].ToString().Trim(), out nomeF);
                            //nomeFileOriginale e' vuoto => mi prendo il nomeFile calcolato dalla regola
                            documento.ValoriCorpo.Find(c => (c.CorpoCat.Nome.Equals("NomeFileOriginale"))).Valore = nomeF;
                        }
                    }
                    else
                    {
                        // A new document gets an empty bus record and an empty folder collection
                        // instead of null.
                        documento.BusSalvataggio = new ClsInfoBus();

                        documento.Fascicolo = new CorpoFascicoli_Collection();


                        // The Outlook item is stored on the document before ValorizzaByOutlook,
                        // which reads documento.objOutlook.
                        documento.objOutlook = _objOutlook;
                        if (documento.objOutlook != null)
                        {
                            ValorizzaByOutlook(codCategoria, _objOutlook, documento);
                        }
                    }



                    // GESTIONE STORICIZZAZIONE
                    var valoreStorico = documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Storicizzato"));
                    // "S" in the Storicizzato field, compared case-insensitively, marks the
                    // document as historical. Its backup code comes from the "Codice backup" field
                    // when that is not empty.
                    if ((valoreStorico != null) && (!string.IsNullOrEmpty(valoreStorico.Valore)) && (valoreStorico.Valore.Trim().ToLower() == "S".ToLower()))
                    {
                        documento.isStoricizzato = true;
                        var valoreStoricoBackup = documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Codice backup"));
                        if (!string.IsNullOrEmpty(valoreStoricoBackup.Valore))
                        {
                            documento.codBAkUP = valoreStoricoBackup.Valore;
                        }
                    }

                    //gestione descrizione protocollo
                    if (documento.idDocumento == 0)
                    {
                        // A new document's protocol type and series fields are overwritten with
                        // the category's values.
                        documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = documento.TipoProtocollo;
                        documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = documento.SerieProtocollo;
                    }

                    // Only existing documents loaded with bLog produce a GDPR view event.
                    if ((documento.idDocumento > 0) && (bLog))
                    {
                        ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.View, documento.IdCategoria.Value, documento.idDocumento.Value);
                    }

                    return documento;
                }
                
                // The category could not be loaded, and no message is raised here.
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

       



        /// <summary>
        /// When the category has a file name rule, fills the NomeFileOriginaleRegola column of each
        /// row with the name that rule produces. The table must carry an int IdCampo, every
        /// category body column and the target column. With no rule, or an empty one, the table is
        /// left as it is and the result is true.
        /// </summary>
        public static bool GetNomeFileconRegola(int codCategoria, ref DataTable dt_CategoriaCompleta, ref string strErrore)
        {


            const string NomeMetodo = "GetNomeFileconRegola";
            var chiamante = GetChiamante(NomeClasse, NomeMetodo);


            try
            {
                var regola = ClsRegolaNomeFile.GetRegolaFile(codCategoria);
                if (regola == null)
                {
                    return true;
                }

                if (regola.Count == 0)
                {
                    return true;
                }

                var objCategoria = new ClsCategoria(senderStatico);
                objCategoria.ValorizzaClasseCategoriaByCodice(codCategoria);

                foreach (DataRow row in dt_CategoriaCompleta.Rows)
                {
                    // Each row becomes a temporary document so that getNomeFile can evaluate the
                    // rule on that row's values.
                    var objtemp = new ClsDocumento(senderStatico)
                    {
                        IdDocumento = (int)row["IdCampo"],
                        IdCategoria = codCategoria
                    };


                    var valoriDocumento = new List<ValoriCorpoDocumento>();

                    foreach (var corpo in objCategoria.CorpoCAT)
                    {
                        var objValorecampoDoc = new ValoriCorpoDocumento(senderStatico);

                        objValorecampoDoc.Valore = GetValoreByTipo(corpo.Tipo, row[corpo.Nome].ToString());
                        // Unlike the loader, this replaces "01/01/1800" with today's date in the
                        // yyyy/MM/dd HH:mm:ss format, so the time part is always 00:00:00 and "/"
                        // is the culture's date separator.
                        if (objValorecampoDoc.Valore == "01/01/1800") objValorecampoDoc.Valore = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToString("yyyy/MM/dd HH:mm:ss");
                        objValorecampoDoc.CorpoCat = corpo;

                        valoriDocumento.Add(objValorecampoDoc);
                    }
                    objtemp.ValoriCorpo = valoriDocumento;


                    var ret = objtemp.getNomeFile(true, true);
                    row["NomeFileOriginaleRegola"] = ret;
                }

                return true;
            }
            catch (Exception ex)
            {
                // strErrore receives the exception text and the message is raised as well.
                strErrore = ex.ToString();
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(),
                    ClsStrutture.enumTipoErrore.Eccezione);
                return false;
            }
        }




        /// <summary>
        /// Prefills a new document from the Outlook item. It stores the message id in "ID email"
        /// and collects each mapped Outlook property into a field-number-to-value dictionary, which
        /// is applied in one AggionacampiValori call. documento.objOutlook must already be set,
        /// because the mapping type and property values are read from it.
        /// </summary>
        public static void ValorizzaByOutlook(int codCategoria, ClsOutlook _objOutlook, ClsDocumento documento)
        {

            documento.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("ID email")).Valore = _objOutlook.IdMsgOutlook;

            var mapping_dett = ClsOutlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(codCategoria, documento.objOutlook.Tipo);

            var dizionario = new Dictionary<int, string>();

            foreach (var nomeProprieta in documento.objOutlook.GetProperties())
            {
                // Property names and mapping names are matched after trimming and lower-casing.
                // One property may feed several category fields.
                var lst_mappature_dett = mapping_dett.FindAll(x => (x.CampoOutlook != null) && (x.CampoOutlook.Trim().ToLower() == nomeProprieta.Trim().ToLower()));

                if (lst_mappature_dett != null)
                {
                    var propietyValue = documento.objOutlook.GetPropertyValue(nomeProprieta);

                    foreach (var item in lst_mappature_dett)
                    {

                        // Dictionary.Add throws on a repeated key, so each category field number
                        // can be filled by only one property.
                        dizionario.Add(item.numCampoCategoria, propietyValue);

                    }
                }
            }

            documento.AggionacampiValori(dizionario);
        }





        /// <summary>
        /// Forwards to the full overload with its last argument set to true.
        /// </summary>
        public static bool VerificaMappaturaBarcode(int iCodiceCategoria, int iCodiceMappatura, CorpoMappaturaBarcode_Collection collBarcode, string strBarcode)
        {
            return VerificaMappaturaBarcode(iCodiceCategoria, iCodiceMappatura, collBarcode, strBarcode, true);
        }
    }
}
