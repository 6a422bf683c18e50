/*
 * Holds one category definition in memory and handles loading, editing, validating, saving and
 * deleting it, along with queries on its records and bulk encryption or decryption of its stored
 * files. The state is the header (_testaCategoria), the field list (_corpoCategoria) and side
 * lists for rights, file-name rules, per-user visibility, document-type association and barcode
 * mappings. ValorizzaClasseCategoriaByCodice fills all of these from the database. The editing
 * methods then change _corpoCategoria in place. SalvaCategoria runs ValidaDati, then
 * AggiungiCampiDiSistema, then ValorizzaDB_ByClsCategoria, then one DB.EntityDinamica call.
 * Failures are reported through ClsGestioneMessaggi.GeneraErrore and signalled by a false or null
 * return; most methods catch their own exceptions. The static members work on category codes
 * without an instance, and they report progress through the static OnElaborazioneStato handler.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Utility;
using System.IO;
using System.Linq;
using GestoreMessaggi;

namespace GestoreFramework
{
    /// <summary>
    /// Instance methods share the _corpoCategoria list, and several of them iterate it without
    /// checking for null. A null list therefore surfaces as a caught exception and a false or null
    /// result, not as a clean validation message. Errors from instance methods go to
    /// senderPerGestore from the base class. Static methods and some instance paths use the shared
    /// senderStatico instead.
    /// </summary>
    public class ClsCategoria : Cls_Base
    {
        /// <summary>
        /// Combined with each method's name through Cls_Base.GetChiamante to build the context
        /// string attached to every error message raised here.
        /// </summary>
        private const string NomeClasse = "ClsCategoria";
        /// <summary>
        /// Only the iMaxNumCampo property reads or writes this field. GetNumCampo and
        /// GetMaxNumCampo compute their maxima from the body list and never consult it.
        /// </summary>
        private int _iMaxNumCampo;
        /// <summary>
        /// Created empty by the constructor. ValorizzaClasseCategoriaByCodice replaces it with the
        /// database record, and it is set to null when that record is not found.
        /// </summary>
        private TestaCategoria _testaCategoria;
        /// <summary>
        /// Left null by the constructor. It is filled by the CorpoCAT setter or
        /// ValorizzaClasseCategoriaByCodice, or created by AggiungiCampiDiSistema.
        /// OrdinaCorpoByPosizione swaps it for a new list object.
        /// </summary>
        private List<CorpoCategoria> _corpoCategoria;        
        /// <summary>
        /// Null until loaded or assigned. During a save, ValorizzaDB_ByClsCategoria replaces it
        /// with only the rules that pass ValidaRegola, so rejected rules are dropped from the
        /// instance.
        /// </summary>
        private List<ClsRegolaNomeFile> _regolaNomeFile;
        /// <summary>
        /// Loaded in the constructor for object type "C" with object code 0.
        /// ValorizzaClasseCategoriaByCodice reloads it for the real category code.
        /// </summary>
        private List<ClsDirittiGruppi> _lstDirittiGruppi;
        /// <summary>
        /// Loaded in the constructor for the current company, object type "C" and object code 0. It
        /// is reloaded with the real code when a category is loaded.
        /// </summary>
        private List<ClsDirittiDitta> _lstDirittiDitta;
        /// <summary>
        /// Null until loaded or assigned. On an insert, ValorizzaDB_ByClsCategoria reduces it to
        /// the entries whose Copiato flag ends up true.
        /// </summary>
        private List<ClsUtenteVisibilita> _utenteVisibilita;
        /// <summary>
        /// Holds the header (TestaAssociazione) and rows (CorpoAssociazione) that link category
        /// fields to document-type fields. The association checks and the synchronisation methods
        /// read it.
        /// </summary>
        private ClsAssCategoriaTipoDocumento _associazioneTipoDocumento;
        /// <summary>
        /// Null until loaded or assigned. ValidaMappatureBarcode treats null or empty as nothing to
        /// check, and ValorizzaDB_ByClsCategoria converts it for saving.
        /// </summary>
        private List<ClsBarcodeMappatura> _barcodeMappatura;
        /// <summary>
        /// Static and shared by every instance. Static helpers use it as the message sender, and so
        /// do some instance paths such as GetRecordCategoria's validation, GetDocumentiCategoria's
        /// exception handler and ControlloEsistenzaRecordInCategoria. Setting it from one caller
        /// changes where all of those messages go.
        /// </summary>
        public static Object senderStatico = null;
       

        /// <summary>
        /// Chains to the main constructor with a null sender, so messages raised by this instance
        /// carry no sender object.
        /// </summary>
        public ClsCategoria()
            : this(null) { }

        /// <summary>
        /// Each construction queries the database twice to load the rights lists. The body,
        /// file-name rules, visibility and barcode lists are left null until a load or assignment.
        /// </summary>
        public ClsCategoria(Object senderPerGestore)
            : base(senderPerGestore)
        {
            // The header and the association get the same sender as this instance, so their own
            // messages are routed to the same handler.
            this._testaCategoria = new TestaCategoria(senderPerGestore);
            this._associazioneTipoDocumento = new ClsAssCategoriaTipoDocumento(senderPerGestore);
            // Loads rights with object code 0 because no category code is known yet at this point.
            this._lstDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", 0);
            this._lstDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", 0);
            // Set to null explicitly. ValorizzaDB_ByClsCategoria later runs foreach over
            // _regolaNomeFile and, on inserts, over _utenteVisibilita. These lists must therefore
            // be assigned, even if empty, before a save, or the resulting exception makes the save
            // return false.
            this._regolaNomeFile = null;
            this._utenteVisibilita = null;
            this._barcodeMappatura = null;
        }

        #region properties
        /// <summary>
        /// Plain accessor over _iMaxNumCampo. Nothing else in the class reads the value.
        /// </summary>
        public int iMaxNumCampo
        {
            get { return this._iMaxNumCampo; }
            set { _iMaxNumCampo = value; }
        }

        /// <summary>
        /// Assigning here replaces the header without validation. ValidaTestaCategoria rejects a
        /// null header at save time.
        /// </summary>
        public TestaCategoria TestataCAT
        {
            get { return this._testaCategoria; }
            set { this._testaCategoria = value; }
        }

        /// <summary>
        /// Returns the live list, not a copy. After OrdinaCorpoByPosizione rebuilds the body, a
        /// reference obtained earlier through this getter points to the old list, which that
        /// rebuild has emptied.
        /// </summary>
        public List<CorpoCategoria> CorpoCAT
        {
            get { return this._corpoCategoria; }
            set { this._corpoCategoria = value; }
        }

        /// <summary>
        /// Returns the live list. Saving replaces it with the filtered list of valid rules.
        /// </summary>
        public List<ClsRegolaNomeFile> RegolaNomeFile
        {
            get { return this._regolaNomeFile; }
            set { _regolaNomeFile = value; }
        }

        /// <summary>
        /// Converted by ClsDirittiGruppi.GetListaDirittiGruppiByBF when the category is saved.
        /// </summary>
        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get { return this._lstDirittiGruppi; }
            set { this._lstDirittiGruppi = value; }
        }

        /// <summary>
        /// Converted by ClsDirittiDitta.GetListaDirittiDittaByBF when the category is saved.
        /// </summary>
        public List<ClsDirittiDitta> DirittiDitta
        {
            get { return this._lstDirittiDitta; }
            set { this._lstDirittiDitta = value; }
        }

        /// <summary>
        /// Assigned during inserts by ValorizzaDB_ByClsCategoria, which keeps only the entries
        /// marked Copiato.
        /// </summary>
        public List<ClsUtenteVisibilita> UtenteVisibilita
        {
            get { return this._utenteVisibilita; }
            set { this._utenteVisibilita = value; }
        }

        /// <summary>
        /// ValorizzaClasseCategoriaByCodice replaces the whole object with a freshly loaded one.
        /// The association checks dereference its TestaAssociazione without a null test.
        /// </summary>
        public ClsAssCategoriaTipoDocumento AssociazioneTipoDocumento
        {
            get { return this._associazioneTipoDocumento; }
            set { this._associazioneTipoDocumento = value; }
        }
        /// <summary>
        /// Validated entry by entry in ValidaMappatura and converted with the category code when
        /// saving.
        /// </summary>
        public List<ClsBarcodeMappatura> BarcodeMappatura
        {
            get { return this._barcodeMappatura; }
            set { this._barcodeMappatura = value; }
        }
        #endregion

        #region metodi pubblici
        /// <summary>
        /// Salva la categoria con i dati impostati nelle properties, esegue tutti i controlli necessari
        /// </summary>
        /// <param name="operazione">operazione da eseguire (update,insert)</param>
        /// <returns>true se la categoria viene salvata correttamente, false altrimenti</returns>
        public bool SalvaCategoria(Utility.ClsStrutture.enumOperazione operazione)        
        {            
            // Runs the full validation, because bypass is false.
            return SalvaCategoria(operazione, false);         
        }
        /// <summary>
        /// Order of steps: validate, append missing system fields, convert to database objects,
        /// then persist everything in one DB.EntityDinamica call. Any failing step returns false
        /// after a message has been raised. With bByPassControlli true, only the header checks
        /// (apart from the protocol licence check) and protocol counter creation in ValidaDati
        /// still run.
        /// </summary>
        public bool SalvaCategoria(Utility.ClsStrutture.enumOperazione operazione,bool bByPassControlli)
        {

            /*
             * Controlli preliminari su ciascun campo/oggetto
             * controlla il corpoCategoria
             *      - tutti gli oggetti devono esssere validi
             * controlla la testata della categoria
             *      - il nome della categoria deve essere univoco
             *      - il nome della categoria è valorizzato
             * */
            /*
            * Esegue le operazioni al livello DB

            * Inserisce la testata della categoria in TnetProspettiva
            * Inserisce il corpo/struttura categoria in tNetStrutturaProspettive
           */
            string NomeMetodo = "SalvaCategoria";
            // Context string passed with every error raised by this method, so messages identify
            // class and method.
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
              // Validation runs before the system fields are appended. As a result,
              // ValidaListaCorpoCategoria sees only the caller's fields. An empty body fails its
              // at-least-one-field check even though system fields would be added later. The
              // reserved-name checks on insert (PathFile, CodiceDitta) also cannot collide with
              // the system fields that are about to be added.
              if(!ValidaDati(operazione, bByPassControlli))
                  return false;

                // Must run before ValorizzaDB_ByClsCategoria so the appended fields are part of
                // the converted body. Each missing system field gets Posizione = current maximum +
                // 1. Its NumCampo stays null until GetListaCorpoDB numbers it on insert.
                AggiungiCampiDiSistema();//viene aggiunto prima l'oggetto corpo, altrimenti la query non si trova                
              


                //salva i dati 
                DB.TestataProspettiva testataProspettiva = new DB.TestataProspettiva();
                // These initial instances exist only to give the variables a value. The out
                // parameters of ValorizzaDB_ByClsCategoria overwrite every one of them.
                List<DB.StrutturaProspettive> lstCorpoCategoria = new List<DB.StrutturaProspettive>();
                List<DB.DirittiDitta> lstDirittiDitta = new List<DB.DirittiDitta>();
                List<DB.DirittiGruppi> lstDirittiGruppi = new List<DB.DirittiGruppi>();
                List<DB.RegolaNomeFile> lstRegolaNomeFile = new List<DB.RegolaNomeFile>();
                List<DB.UtenteVisibilita> lstUtenteVisibilita = new List<DB.UtenteVisibilita>();
                DB.AS_Categorie test_as_categoria = new DB.AS_Categorie();
                List<DB.AS_CampiCategorie> lstAssCampiCategoria = new List<DB.AS_CampiCategorie>();
                List<DB.ClsBarcodeMappatura> lstCodBarcodeMappature = new List<DB.ClsBarcodeMappatura>();

                // ValorizzaDB_ByClsCategoria returns false only after catching an exception.
                // Example: an insert whose description already exists makes GetTestataDB report
                // the duplicate and return null. Reading testataProspettiva.Codice then throws,
                // and the catch reports a second error and returns false here.
                if (ValorizzaDB_ByClsCategoria(operazione, out testataProspettiva, out lstCorpoCategoria, out lstDirittiGruppi, out lstDirittiDitta,
                    out lstRegolaNomeFile, out lstUtenteVisibilita, out test_as_categoria, out lstAssCampiCategoria, out lstCodBarcodeMappature))
                {
                    string errore = string.Empty;
                    errore = string.Empty;
                    // Header, body, rights, rules, visibility, association and barcode mappings go
                    // to the persistence layer together. Any detail of the failure comes back
                    // through errore.
                    if (!DB.EntityDinamica.EseguiSalvataggioCategoria(operazione, testataProspettiva, lstCorpoCategoria, lstDirittiGruppi, lstDirittiDitta, 
                        lstRegolaNomeFile, lstUtenteVisibilita, test_as_categoria, lstAssCampiCategoria, lstCodBarcodeMappature, out errore))
                    {
                        // A non-empty error text from the persistence layer is shown as is.
                        // Otherwise a fixed generic text is used, so the user always gets a
                        // message when the save fails.
                        if (!errore.Equals(string.Empty))
                            ClsGestioneMessaggi.GeneraErrore(
                                senderPerGestore,
                                messaggioErrore,
                                errore,
                                ClsStrutture.enumTipoErrore.erroreGenerico);
                        else
                            ClsGestioneMessaggi.GeneraErrore(
                            senderPerGestore,
                            messaggioErrore,
                            "Errore nel salvataggio categoria.",
                            ClsStrutture.enumTipoErrore.erroreGenerico);

                        // Returns false after the message so the caller does not treat the
                        // category as saved.
                        return false;
                    }
                }
                else
                    return false;

                // Reached only when validation, conversion and persistence all succeeded.
                return true;
            }
            catch (Exception e)
            {
                // Any exception in the steps above is reported with its full text and turned into
                // a false return, so callers never see it thrown.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, e.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        /// <summary>
        /// Viene controllato che tutte le regole nella lista siano state inserite correttamente rispetto ai campi
        /// </summary>
        /// <param name="lstRegolaNomeFile">lista con le regole inserite</param>
        /// <param name="list">Classe categoria corrente</param>
        /// <returns>Lista delle regole passate corrette</returns>
        private List<ClsRegolaNomeFile> Valida(List<ClsRegolaNomeFile> lstRegolaNomeFile,List<CorpoCategoria> list ,out string errore)
        {
            // errore collects the messages of every rejected rule, joined without a separator. The
            // loop does not stop at the first failure.
            errore = "";
            List<ClsRegolaNomeFile> lstRegolaNomeFileValida = new List<ClsRegolaNomeFile>();
            // A null rule list makes this foreach throw. The caller, ValorizzaDB_ByClsCategoria,
            // catches that and fails the save.
            foreach (ClsRegolaNomeFile reg in lstRegolaNomeFile)
            {
                string ritErrore = "";
                // Each rule is checked against the given field list. ValidaRegola decides whether
                // the rule matches those fields.
                if (reg.ValidaRegola(list, out ritErrore ))
                {
                    lstRegolaNomeFileValida.Add(reg);
                }
                else
                {
                    // A rejected rule is left out of the result and only its message is kept.
                    errore += ritErrore;
                }
            }

            // Example: three rules with the second invalid returns a two-element list (first and
            // third) in the original order. The second rule's message is in errore.
            return lstRegolaNomeFileValida;
        }

        /// <summary>
        /// Elimina la Categoria corrente
        /// </summary>
        /// <returns>true se l'operazione è andata a buon fine, false altrimenti</returns>
        public bool EliminaCategoria(bool bCancellareLottiAperti, bool bCancellaCatPerArchiviazioneBarcodeGenerici, bool bCancellaRecordCategoria)
        {
            /*
            * Controlla se la categoria può essere eliminata
            * Elimina la categoria
            * 
            * -> hanno molta similitudine con il metodo validaEliminiazioneTabellaBase; 
            *  - Tabella Base - Categoria
                -   TestaTabellaBase - TbaseProspettive
                -   CorpoTabellaBase - TBaseStrutturaProspettive
                -   TabellaProspettiva - TestaProspettiva
                -   StrutturaProspettiva - CorpoProspettiva
            * 
            * */

            string NomeMetodo = "EliminaCategoria";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Filled by ValidaEliminazioneCategoria with the base folder for indexed files. It is
            // overwritten below when linked files are found.
            string pathBase = string.Empty;

            try
            {
                // All blocking conditions are checked first: lot states, barcode usage, existing
                // records and the base folder. Nothing is deleted when any check fails.
                if (ValidaEliminazioneCategoria(bCancellareLottiAperti, bCancellaCatPerArchiviazioneBarcodeGenerici, bCancellaRecordCategoria, out pathBase))
                {
                    List<string> lstPathFile = new List<string>();
                    List<string> lstNomiFile = new List<string>();
                    List<Boolean> lstBacchiaggioDocumentale = new List<Boolean>();

                    string nomiFileEliminati = string.Empty;

                    // Files linked to records of this category for the current company, looked up
                    // by the header's description.
                    DataTable fileCollegatiRecordCategoria = GetFileCollegati();

                    // The folder for disconnected files is looked up only when linked files exist.
                    // If it cannot be found, deletion stops before any database change.
                    if (fileCollegatiRecordCategoria != null && fileCollegatiRecordCategoria.Rows.Count > 0)
                    {
                        // Replaces pathBase with the disconnected-files folder, so the paths built
                        // below use that folder.
                        if (!GestoreFiles.ClsGestoreFiles.TrovaCartellaFileDeassociati(out pathBase, ClsStrutture.enumTipoScollegamento.ScollegaFileFisicamente))
                            return false;

                        // Builds, for each linked file, its full path, its bare name and its
                        // description, plus one false flag per file.
                        foreach (DataRow file in fileCollegatiRecordCategoria.Rows)
                        {
                            // The first column holds the file name relative to the base folder.
                            // For example, base "X" and name "doc.pdf" give "X\doc.pdf".
                            string pathOriginale = pathBase + "\\" + file[0].ToString();
                            lstPathFile.Add(pathOriginale);
                            lstNomiFile.Add(file[0].ToString());
                            // Descriptions are chained with a " - " prefix each, so two files give
                            // " - A - B".
                            nomiFileEliminati += " - " + file["Descrizione"].ToString();
                            Boolean bchiavePrimaria = false;
                            lstBacchiaggioDocumentale.Add(bchiavePrimaria);
                        }
                    }

                    // Placeholders overwritten by ValorizzaDB_ByClsCategoria below.
                    DB.TestataProspettiva testataProspettiva = new DB.TestataProspettiva();
                    List<DB.StrutturaProspettive> lstCorpoCategoria = new List<DB.StrutturaProspettive>();
                    List<DB.DirittiGruppi> lstDirittiGruppi = new List<DB.DirittiGruppi>();
                    List<DB.DirittiDitta> lstDirittiDitta = new List<DB.DirittiDitta>();
                    List<DB.RegolaNomeFile> lstRegolaNomeFile = new List<DB.RegolaNomeFile>();
                    List<DB.UtenteVisibilita> lstUtenteVisibilita = new List<DB.UtenteVisibilita>();
                    DB.AS_Categorie categoriaAssociazione = new DB.AS_Categorie();
                    List<DB.AS_CampiCategorie> lstAssCampiCategorie = new List<DB.AS_CampiCategorie>();
                    List<DB.ClsBarcodeMappatura> lstBarcodeMappatura = new List<DB.ClsBarcodeMappatura>();


                    // With the elimina operation, GetTestataDB loads the header by code. The body
                    // is converted without renumbering, and the association outputs come back null
                    // because they are filled only for modifica.
                    if (ValorizzaDB_ByClsCategoria(ClsStrutture.enumOperazione.elimina, out testataProspettiva, out lstCorpoCategoria,
                        out lstDirittiGruppi, out lstDirittiDitta, out lstRegolaNomeFile, out lstUtenteVisibilita,
                        out categoriaAssociazione, out lstAssCampiCategorie, out lstBarcodeMappatura))
                    {
                        string Errore = string.Empty;

                        // Removes the category rows and its related rights, rules, visibility and
                        // barcode data for the current company. A failure is reported with the
                        // error text from the DB layer.
                        if (!DB.EntityDinamica.EliminaCategoria(ClsFramework.CodiceDitta, testataProspettiva, lstCorpoCategoria,
                            lstDirittiDitta, lstDirittiGruppi, lstRegolaNomeFile, lstUtenteVisibilita, categoriaAssociazione,
                            lstAssCampiCategorie, lstBarcodeMappatura, out Errore))
                        {
                            // Uses the error text from the DB layer, which may be empty.
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, Errore, ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                        // After the category is gone, every FE document type that still points to
                        // its code is cleared and updated one row at a time.
                        DB.FE_TipoDocumento_Collection ali = DB.FE_TipoDocumento.GetAllCollection();
                        if (ali != null)
                        {
                            foreach (DB.FE_TipoDocumento tipodoc in ali)
                            {
                                // Matched on the header code obtained from
                                // ValorizzaDB_ByClsCategoria, which is the database row being
                                // deleted.
                                if (tipodoc.CodiceCategoria == testataProspettiva.Codice)
                                {
                                    // Zero is written where the deleted category code was
                                    // referenced.
                                    tipodoc.CodiceCategoria = 0;
                                    tipodoc.Update();
                                }
                            }
                        }
						// Notification fields tied to this company and category are removed one at
						// a time. This runs after the main deletion, so an exception here returns
						// false even though the category rows are already deleted.
						DB.CampiNotifiche_Collection lstNotifiche = DB.CampiNotifiche.GetByCodiceCategoria(ClsFramework.CodiceDitta, testataProspettiva.Codice);
                        if (lstNotifiche != null)
                        {
                            foreach (DB.CampiNotifiche t in lstNotifiche)
                            {
                                // Each row is deleted individually through its own Delete call.
                                t.Delete();
                            }
                        }
                    }
                    else
                        return false;
                }
                else
                    return false;
                // Reached only after validation, DB deletion and the FE and notification cleanups
                // all completed.
                return true;
            }
            catch (Exception ex)
            {
                // This handler passes the instance itself as sender rather than senderPerGestore.
                ClsGestioneMessaggi.GeneraErrore(this, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Estrae la lista delle testate della categoria.
        /// </summary>
        /// <returns>Lista delle testate delle categorie</returns>
        public List<TestaCategoria> GetTestataCategoriaRead()
        {
            return null;
        }

        /// <summary>
        /// Estrae la lista delle testate delle categorie in scrittura.
        /// </summary>
        /// <returns>Lista delle testate delle categorie in scrittura</returns>
        public List<TestaCategoria> GetTestataCategoriaWrite()
        {
            return null;
        }

        /// <summary>
        /// Estrae il campo presente nel corpo per il nome passato.
        /// </summary>
        /// <param name="nomeColonna">il campo che si vuole cercare</param>
        /// <returns>CorpoCategoria corrispondente : null se non è stato trovato</returns>
        public CorpoCategoria GetCorpoByNomeColonna(string nomeColonna)
        {
            string NomeMetodo = "GetCorpoByNomeColonna";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Exact, case-sensitive comparison on Nome that returns the first match. A null
                // body or a field with a null Nome throws, which the catch turns into a reported
                // error and a null result.
                CorpoCategoria cat = _corpoCategoria.Find(delegate(CorpoCategoria c) { return c.Nome.Equals(nomeColonna); });
                // Both branches return the value found, so null here simply means no field has
                // that name.
                if (cat != null)
                    return cat;
                else
                    return null;
            }
            catch (Exception ex)
            {
                // Reached when the body is null or a field has no name.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// A partire da un codice lotto e da un codice categoria restituisce la relativa riga
        /// </summary>
        /// <param name="codCategoria">Il codice della categoria</param>
        /// <param name="codLotto">Il codice del lotto</param>
        /// <returns>La tabella della categoria per la riga del lotto</returns>
        public static DataTable GetRecordCategoriaByLotto(int codCategoria, int codLotto, out string err)
        {
            // Static helper that raises no message. Callers must read err, which holds the DB
            // layer's text or the exception message.
            err = "";
            try
            {
                // Returns the category row linked to the given lot, as produced by the DB layer.
                DataTable dt = DB.EntityDinamica.GetCategoriaByCodiceLotto(codCategoria, codLotto, out err);
                return dt;
            }
            catch (Exception ex)
            {
                // Only the exception message goes to err, not the stack trace, and the result is
                // null.
                err = ex.Message;
                return null;
            }
        }

        /// <summary>
        /// Controlla se è presente almeno un record in una categoria.
        /// </summary>
        /// <returns>true se è presente almeno un record in categoria, false altrimenti</returns>
        public bool ControlloEsistenzaRecordInCategoria(bool bIsPaginato, int iTop,
                                      List<ClsFiltroGenerico> lstFiltro, string filtroAndOr,
                                      string[] ordinamento, string campiVisibili)
        {
            string NomeMetodo = "ControlloEsistenzaRecordInCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The header code is nullable. Both null and 0 mean no category is loaded, and the
                // method fails before any database access.
                if ((TestataCAT.Codice == null) || (TestataCAT.Codice== 0))
                {
                    // Reported through the static sender with a predefined error code rather than
                    // free text.
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, clsErrori.enumTipoErrore.codiceCategoriaNonValorizzato, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                    return false;
                }

                DataTable dt = new DataTable();
                string sErrore = string.Empty;
                // Permission of the current login and company on this category object.
                ClsStrutture.enumPermessi permessiDitta = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta,
                                                    ClsStrutture.enumTipoDiOggetto.categoria, Convert.ToInt32(TestataCAT.Codice));

                // Visibility stays true unless the permission is exactly nessuno. The flag is
                // handed to the DB layer together with the login.
                bool bVisibilita = true;
                if (permessiDitta == ClsStrutture.enumPermessi.nessuno)
                    bVisibilita = false;

                // The category code is passed twice, once as the table to query and once as the
                // object for the visibility checks.
                return DB.EntityDinamica.ControlloEsistenzaRecordInCategoria(bIsPaginato, iTop, Convert.ToInt32(TestataCAT.Codice), lstFiltro, ordinamento, campiVisibili, filtroAndOr,
                    bVisibilita, ClsFramework.Login, Convert.ToInt32(TestataCAT.Codice), out sErrore);
            }
            catch (Exception ex)
            {
                // Exceptions are reported through the static sender, and the result is false.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Estrae tutti i documenti di una determinata categoria.
        /// NB. Non ha niente a che fare con i filtri configurati sul tipo categoria.
        /// </summary>
        /// <param name="filtriGenerici">Lista dei filtri google-style</param>
        /// <param name="offsetRecord">Offset di pagina per SQL2008</param>
        /// <param name="topRecord">Numero di record da recuperare</param>
        /// <param name="ordinamento">Tipi di ordinamenti da applicare</param>
        /// <returns>ADO.Net Datatable con i risultati</returns>
        public DataTable GetDocumentiCategoria(int idCategoria
                            , List<ClsFiltroGenerico> filtriGenerici
                            , int offsetRecord
                            , int topRecord
                            , string ordinamento
                            , String filtro_and_or)
        {
            #region Variabili
            string NomeMetodo = "GetDocumentiCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Generic filter clause, built only when filters are given. The code below treats it
            // as starting with the word WHERE.
            string whereQuery_Filter_Generic = string.Empty;
            string whereQuery_Filter_Category = string.Empty;
            string whereQuery_Permessi = string.Empty;
            string stmpErrore = string.Empty;

            // These statements run before the try block. An exception here, for example when
            // idCategoria has no header and NN_Codice is read on null, reaches the caller
            // unreported.
            DB.TestataProspettiva strTestataProspettiva = DB.TestataProspettiva.GetByPk(idCategoria);
            DataTable dt = new DataTable();
            // Permission of the current user on this category. It decides whether the extended
            // visibility clause is needed.
            ClsStrutture.enumPermessi permessiDitta = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta,
                ClsStrutture.enumTipoDiOggetto.categoria,
                Convert.ToInt32(strTestataProspettiva.NN_Codice)
                );
            #endregion Variabili

            // With no general permission, rows are restricted by a per-user visibility clause.
            if (permessiDitta == ClsStrutture.enumPermessi.nessuno)
            {
                whereQuery_Permessi = DB.EntityDinamica.EstraiWhereVisibilitaEstesa(ClsFramework.Login, idCategoria, false, ClsStrutture.enumPermessi.nessuno);
                // An empty visibility clause means the user may see nothing, so null is returned
                // without running a query.
                if (string.IsNullOrEmpty(whereQuery_Permessi))
                    return null;
            }

            string sqlQuery = string.Empty;
            #region Costruzione della query base
            // The CTE numbers rows by DataUltimaModifica and then IdCampo, both descending. That
            // numbering drives the paging window applied at the end. NomeFileOriginale is also
            // returned trimmed under a separate alias.
            string sqlSelect = ";WITH My_CTE AS (SELECT rtrim(ltrim(T1.NomeFileOriginale)) as NomeFileOriginaleRegola ,T1.* ,ROW_NUMBER() OVER(ORDER BY DataUltimaModifica DESC, IdCampo DESC) AS row_number ";
            // The dynamic table name is the category prefix plus the header description, in
            // brackets. The LEFT OUTER JOIN keeps records that have no principal saved document,
            // whose T2 columns are then null.
            string sqlFrom = "FROM  [" + ClsStrutture.Prefisso.Categoria + strTestataProspettiva.Descrizione + "] T1" +
                        " LEFT OUTER JOIN BUS_SalvataggioDoc T2" +
                        " ON T1.IdCampo = T2.ChiaveRecordCategoria " +
                        " AND T2.CodiceCategoria = " + idCategoria.ToString() +
                        " AND T2.PRINCIPALE = 'S' ";
            #endregion Costruzione della query base
            #region Filtri (Google-Like)
            //se almeno un filtro è in or, vuol dire che li metto tutti in or
            if (filtriGenerici != null && filtriGenerici.Count > 0)
            {
                // The and/or argument applies to all generic filters together.
                whereQuery_Filter_Generic = DB.EntityDinamica.CostruisciFiltri(filtriGenerici, filtro_and_or);
            }
            #endregion Filtri (Google-Like)
            try
            {
                #region Filtri al solo link categoria (non al corpo categoria)
                //costruzione filtri interni alla categoria
                List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();
                //ricavo la classe categoria
                if (ValorizzaClasseCategoriaByCodice(idCategoria))
                {
                    //filtro "Ditta"
                    ClsFiltroGenerico fd = new ClsFiltroGenerico();
                    // Reached only after ValorizzaClasseCategoriaByCodice(idCategoria) succeeded.
                    // That call reloads this whole instance (header, body, rights, rules,
                    // visibility, association, barcodes), so this method replaces the object's
                    // state with category idCategoria. The company filter keeps rows of the
                    // current company.
                    fd.NomeFiltro = "CodiceDitta";
                    fd.Operatore = "=";
                    fd.Valore = ClsFramework.CodiceDitta;
                    // The filter type is resolved from the same type letter used for the
                    // CodiceDitta system field.
                    fd.Tipo = Tipo.GetTipoGenericByLettera("A");
                    lstFiltri.Add(fd);

                    //filtro "ultima revisione"
                    ClsFiltroGenerico flr = new ClsFiltroGenerico();
                    // Looks up the system field created by AggiungiCampiDiSistema under this exact
                    // name, space included. If it is absent, no revision filter is added.
                    CorpoCategoria cc = CorpoCAT.Find(delegate(CorpoCategoria c) { return c.Nome == "Ultima Revisione"; });
                    if (cc != null)
                    {
                        // The field name is taken from the body so the filter uses the same column
                        // name as the table.
                        flr.NomeFiltro = cc.Nome;
                        flr.Tipo = Tipo.GetTipoGenericByLettera(cc.Tipo);
                        flr.Operatore = "=";
                        // Same value as that system field's default, so only rows flagged with it
                        // are listed.
                        flr.Valore = "S";
                        lstFiltri.Add(flr);
                    }
                }

                // Generic filters exist, so the category filters must be chained onto them with
                // AND.
                if (whereQuery_Filter_Generic != string.Empty)
                {
                    // Category filters are built against alias T1, and their leading WHERE is
                    // turned into AND so they can follow the generic clause.
                    whereQuery_Filter_Category = DB.EntityDinamica.CostruisciFiltri(lstFiltri, " AND ", true, "T1").Replace("WHERE", "AND");
                    //Se il filtro delle colonne  e per quelle della categoria sono in AND tra loro mettiamo un 1=1 fra di loro perchè la funzione
                    //non lo mette
                    if (whereQuery_Filter_Generic.Trim().ToLower() == "WHERE".ToLower())
                    {
                        // A generic clause made only of the WHERE keyword gets a neutral
                        // condition, so the parentheses added next never enclose an empty
                        // expression.
                        whereQuery_Filter_Generic += " 1=1 ";
                    }
                    //aggiungo parentesi per incapsulare tutte le condizioni fatte sulla categoria (tra le parentesi tonde) 
                    //poi inserisco tra le condizioni quelle sul link categoria
                    whereQuery_Filter_Generic = whereQuery_Filter_Generic.Replace("WHERE", "WHERE (") + ")";
                    // The generic conditions are wrapped in parentheses before the category
                    // filters are appended. Example: "WHERE A OR B" plus "AND C AND D" becomes
                    // "WHERE ( A OR B) AND C AND D", so OR-combined filters cannot bypass the
                    // company and revision conditions.
                    whereQuery_Filter_Generic+= " " + whereQuery_Filter_Category;
                }
                else
                {
                    //se non ci sono filtri sui campi della categoria mostro il risultato del filtro associato alla categoria
                    whereQuery_Filter_Generic = DB.EntityDinamica.CostruisciFiltri(lstFiltri, " AND ", true, "T1");
                }
                // Without generic filters, only the category filters (with their own WHERE) follow
                // the FROM clause.
                sqlQuery = sqlSelect + sqlFrom + whereQuery_Filter_Generic;
                #endregion Filtri al solo link categoria (non al corpo categoria)
                #region Permessi
                //aggiungo la sottoquery relativa ai permessi
                if (!string.IsNullOrEmpty(whereQuery_Permessi))
                {
                    // Chooses WHERE or AND depending on whether a where clause was produced above.
                    if (string.IsNullOrEmpty(whereQuery_Filter_Generic))
                    {
                        // No prior where clause, so the visibility clause opens one.
                        sqlQuery += " WHERE ";
                    }
                    else
                    {
                        // A where clause already exists, so the visibility clause is ANDed onto
                        // it.
                        sqlQuery += " AND ";
                    }
                    // The visibility clause is parenthesised so any OR inside it stays local.
                    sqlQuery = sqlQuery + "(" + whereQuery_Permessi + ")";
                }
                #endregion Permessi
                #region "Ordinamenti + paginazione"
                // Closes the CTE and keeps the paging window (offset, offset+top]. For example,
                // offset 20 and top 10 return row numbers 21 to 30. Every returned row also
                // carries RowsCount, the total number of rows the CTE produced, which lets callers
                // compute page counts.
                sqlQuery = sqlQuery +
                            ") SELECT *" +
                            ", (SELECT COUNT(*) FROM My_CTE) as RowsCount" +
                            " FROM My_CTE" +
                            " WHERE row_number > "+offsetRecord+
                            "AND row_number <= "+(offsetRecord+topRecord)+
                            ";";
                #endregion "Ordinamenti + paginazione"
                // The local filter list is no longer needed once the text is built.
                lstFiltri.Clear();
                #region "query esecuzione"
                // The completed SQL text runs through the shared TnetSql helper.
                dt = global::TnetSql.ExecuteReader(sqlQuery);
                #endregion "query esecuzione"
                #region "post esecuzione documenti"
                // Post-processing on the result table using the category's file-name rules,
                // applied by reference to the same table.
                ClsDocumento.GetNomeFileconRegola(idCategoria, ref dt, ref stmpErrore);
                #endregion "post esecuzione documenti" 

                return dt;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
            finally
            {
                strTestataProspettiva = null;
                dt.Dispose();
            }
        }

        /// <summary>
        /// Estrae il contenuto di una tabella di categoria.
        /// </summary>
        /// <param name="bIsPaginato">Indica se la query deve essere paginata</param>
        /// <param name="iTop">A quanti record limitare la query (per paginazione)</param>
        /// <param name="lstFiltro">Lista dei filtri da applicare</param>
        /// <param name="filtroAndOr">Tipo di filtro da applicare</param>
        /// <param name="ordinamento">Campi di ordinamento da applicare</param>
        /// <param name="campiVisibili">Campi visibili</param>
        /// <returns>DataTable con i dati estratti</returns>
        public DataTable GetRecordCategoria(bool bIsPaginato, int iTop,
                                      List<ClsFiltroGenerico> lstFiltro, string filtroAndOr = " AND ",
                                      string[] ordinamento = null, string campiVisibili = "")
        {
            string NomeMetodo = "GetRecordCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null or zero code means no category is loaded, and null is returned before any
                // database access.
                if ((TestataCAT.Codice == null) || (TestataCAT.Codice == 0))
                {
                    // Reported through the static sender with a predefined error code.
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, clsErrori.enumTipoErrore.codiceCategoriaNonValorizzato, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                    return null;
                }

                DataTable dt = new DataTable();
                string sErrore = string.Empty;
                // Permission of the current user on the loaded category.
                ClsStrutture.enumPermessi permessiDitta = ClsSecurity.GetPermesso(ClsFramework.Login, ClsFramework.CodiceDitta,
                                                       ClsStrutture.enumTipoDiOggetto.categoria, Convert.ToInt32(TestataCAT.Codice));

                // Visibility is turned off only for the nessuno permission and is then passed to
                // the DB query.
                bool bVisibilita = true;
                if (permessiDitta == ClsStrutture.enumPermessi.nessuno)
                    bVisibilita = false;

                // Paging, filters, sort fields and visible columns are passed through unchanged.
                // The category code doubles as the visibility object code.
                dt = DB.EntityDinamica.GetCategoria(bIsPaginato, iTop, Convert.ToInt32(TestataCAT.Codice), lstFiltro, ordinamento, campiVisibili, filtroAndOr,
                    bVisibilita, ClsFramework.Login, Convert.ToInt32(TestataCAT.Codice), out sErrore);

                // An empty error text means the table is valid, and it is returned even when it
                // has no rows.
                if (sErrore.Equals(string.Empty))
                    return dt;
                else
                {
                    // DB errors go to the instance sender, while validation and exceptions in this
                    // method go to the static sender.
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Errore: " + sErrore, ClsStrutture.enumTipoErrore.erroreGenerico);
                    return null;
                }
            }
            catch (Exception ex)
            {
                // Any exception yields null after reporting.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Controlla se una colonna è associata ad un campo/colonna in una struttura di associazione.
        /// </summary>
        /// <param name="c">La colonna da controllare.</param>
        /// <returns>True se la colonna è campo associato, false altrimenti</returns>
        public bool IsCampoAssociatoPerArchiviazioneSostitutiva(CorpoCategoria c)
        {
            string NomeMetodo = "IsCampoAssociatoPerArchiviazioneSostitutiva";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // With no association rows, no field can be linked, so the answer is false.
                if (_associazioneTipoDocumento.CorpoAssociazione != null)
                {
                    // Base-table key fields are checked by table and group, because a key links
                    // its whole group of decoded fields.
                    if (c.ChiavePrimaria)
                    {
                        // A null CodCampo also satisfies this test, because a lifted comparison of
                        // null with 0 is not equal.
                        if (c.CodCampo != 0)
                        {
                            // Any association row on the same base table and group that carries a
                            // document-type field code counts as a link for this key field.
                            if (_associazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento x)
                            {
                                return (
                                (x.CatCodTabella == c.CodTabella) && (x.CatCodGruppo == c.CodGruppo) && (x.TPCodCampoTipoDocumento != null)
                                );
                            }) != null)
                            {
                                // This method raises its own message. ValidaEliminazioneCorpo
                                // raises a second one when it receives true.
                                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                                    "Il campo è associato/possiede dei campi decodificati che sono associati ad un campo tipologia documento per l'archiviazione sostitutiva",
                                    ClsStrutture.enumTipoErrore.erroreGenerico);
                                return true;
                            }
                            // A key field with a code stops here. The number-based check below is
                            // not applied to it.
                            return false;
                        }
                    }

                    // Other fields, and key fields whose CodCampo is 0, are matched by their field
                    // number against rows that carry a document-type code.
                    if (_associazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento x)
                    {
                        // The match uses CatNumCampo only, not the category code.
                        return ((x.CatNumCampo == c.NumCampo) && (x.TPCodTipoDocumento != null));

                    }) != null)
                    {
                        // The message states the direct link found by the number-based match.
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                            "Il campo è associato ad un campo tipologia documento per l'archiviazione sostitutiva",
                            ClsStrutture.enumTipoErrore.erroreGenerico);
                        return true;
                    }

                    // The association rows exist but none refers to this field.
                    return false;
                }

                // The association body is null, so there is nothing the field could be linked to.
                return false;
            }
            catch (Exception ex)
            {
                // An exception counts as not linked (false), so the caller would allow the
                // deletion.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, "Si è verificata la seguente eccezione nella routine di controllo campo categoria associato per archiviazione sostitutiva: " + ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Ritorna se una tabella base è stata inserita nel corpo categoria 
        /// </summary>
        /// <param name="iCodiceTabellaBaseCorrente">codice tabella base</param>
        /// <returns>true se la tabella base è inserita nel corpo categoria</returns>
        public bool EsisteTabellaBaseInCorpo(object iCodiceTabellaBaseCorrente)
        {
            string NomeMetodo = "EsisteTabellaBase";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null body means no base table can be present, so the result is false.
                if (_corpoCategoria != null)
                {
                    foreach (CorpoCategoria c in _corpoCategoria)
                    {
                        // Both values go through Convert.ToInt32, so any convertible object works;
                        // for example, the string "5" matches table 5. A null argument never
                        // matches. A value that cannot be converted throws, and the catch reports
                        // it and returns false.
                        if ((c.CodTabella != null) && (iCodiceTabellaBaseCorrente != null) && (Convert.ToInt32(c.CodTabella) == Convert.ToInt32(iCodiceTabellaBaseCorrente)))
                            return true;
                    }
                }
                // No field of the body references the given table.
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Estrae dal corpo categoria i gruppi di una data tabella base
        /// </summary>
        /// <param name="iCodiceTabellaBase">il codice della tabella</param>
        /// <returns>la lista dei gruppi per la tabella base specificata</returns>
        public List<GruppoTabellaBase> DistinctGruppiByTabellaBase(int iCodiceTabellaBase)
        {
            string NomeMetodo = "DistinctGruppiByTabellaBase";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Result list. It stays empty when the table is not in the body.
                List<GruppoTabellaBase> lstGruppiByTabellaBase = new List<GruppoTabellaBase>();
                List<int> codiciGruppi = new List<int>();
                // The base-table header is read before the existence check. Its description is
                // needed for the group labels below.
                TestaTabellaBase tt = TestaTabellaBase.GetByPk(iCodiceTabellaBase);

                // Also guards the loop below against a null body, since EsisteTabellaBaseInCorpo
                // returns false for null.
                if (EsisteTabellaBaseInCorpo(iCodiceTabellaBase))
                {
                    foreach (CorpoCategoria c in _corpoCategoria)
                    {
                        // Fields without a group code are ignored.
                        if (c.CodTabella == iCodiceTabellaBase && c.CodGruppo != null)
                            codiciGruppi.Add(Convert.ToInt32(c.CodGruppo));
                    }

                    // Distinct keeps first-seen order. Fields in groups 1, 0, 1 give groups 1 then
                    // 0.
                    foreach (int cod in codiciGruppi.Distinct())
                    {
                        GruppoTabellaBase g = new GruppoTabellaBase();
                        g.Codice = cod;
                        // The label is the table description plus the group. For table "X" and
                        // group 2 it reads "X (gruppo 2) ", trailing space included.
                        g.Descrizione = tt.Descrizione + " (gruppo " + cod + ") ";
                        lstGruppiByTabellaBase.Add(g);
                    }

                }

                // One entry per distinct group of that base table.
                return lstGruppiByTabellaBase;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                // A null base-table header with groups present throws here. The result is then
                // null, not an empty list.
                return null;
            }
        }

        /// <summary>
        /// Valida la cancellazione di una lista di righe del corpo.
        /// </summary>
        /// <param name="bGridCambiata">indica se ci sono modifiche non salvate</param>
        /// <param name="lstCorpoSelezionati">lista dei campi selezionati</param>
        /// <returns>true se i campi possono essere eliminati, false altrimenti</returns>
        public bool ValidaEliminazioneListaCorpo(bool bGridCambiata, List<CorpoCategoria> lstCorpoSelezionati)
        {
            string nomeMetodo = "ValidaEliminazioneListaCorpo";
            string nomeChiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                if (bGridCambiata)
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante,
                        "Prima occorre salvare o annullare le modifiche in corso", ClsStrutture.enumTipoErrore.erroreGenerico);

                // Every selected field is checked, even after a failure, so the user gets a
                // message for each field that cannot be deleted.
                bool eliminabile = true;
                foreach (CorpoCategoria c in lstCorpoSelezionati)
                {
                    // One failing field makes the whole selection non-deletable.
                    if (!ValidaEliminazioneCorpo(c))
                        eliminabile = false;
                }

                // True only when every selected field passed ValidaEliminazioneCorpo.
                return eliminabile;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        #endregion

        #region metodi privati
        /// <summary>
        /// Valida la cancellazione di una riga del corpo.
        /// </summary>
        /// <param name="c">cella della tabella prospettica</param>
        /// <returns>true se la cella può essere eliminata, false altrimenti</returns>
        private bool ValidaEliminazioneCorpo(CorpoCategoria c)
        {
            string nomeMetodo = "ValidaEliminazioneCorpo";
            string nomeChiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                // System fields, such as those added by AggiungiCampiDiSistema, can never be
                // removed.
                if (c.CampoDiSistema)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante,
                        "Non è possibile cancellare il campo in quanto è un campo di sistema.",
                        ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // Fields linked to a document-type field for archiving cannot be removed while the
                // link exists.
                if (IsCampoAssociatoPerArchiviazioneSostitutiva(c))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante,
                        "Non è possibile cancellare il campo in quanto è associato ad un campo di una tipologia documento per archiviazione sostitutiva",
                        ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                //per tutte le categorie con chiave primaria devono emergere degli altri campi associati (tranne il campo chiave)
                //CAMPO AGGIUNTIVO NON UTILIZZO LA CHIAVE PRIMARIA DELLA TABELLA DI BASE QUINDI NON ESISTONO I 2 CONTROLLI SEGUENTI
                if (!c.CampoAggiuntivo && c.ChiavePrimaria && _corpoCategoria.Find(delegate(CorpoCategoria x) { return ((x.CodTabella == c.CodTabella) && (x.CodGruppo == c.CodGruppo) && (!x.ChiavePrimaria)); }) != null)
                {
                    // Reached for a base-table key field (not an additional field) while other
                    // non-key fields of the same table and group remain. Example: with key K and
                    // field F from table 5, group 1, K becomes deletable only after F has been
                    // removed.
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante,
                        "Questo campo non è cancellabile; nella Categoria vi sono altri campi presi da una Tabella della quale questo campo è chiave primaria. Eliminare prima i restanti campi e poi procedere all'eliminazione di questo.",
                        ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // None of the blocking conditions apply to this field.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        /// <summary>
        /// rimuove il corpo dell categoria di campi personalizzati (CampiAggiuntivi)
        /// </summary>
         public bool RimuoviCampiPersonalizzatiByClasseCategoria()
         {
             // Assigns an inherited name field rather than a local variable; it is used for the
             // error context.
             NomeMetodo = "RimuoviCampiPersonalizzatiByClasseCategoria";
             string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
             try
             {
                 // Works on a copy of the list because fields are removed from CorpoCAT inside the
                 // loop. Removing from the list being enumerated would throw.
                 List<CorpoCategoria> lstCorpoCategoria = new List<CorpoCategoria>();
                 foreach (CorpoCategoria c in this.CorpoCAT)
                 {
                     lstCorpoCategoria.Add(c);
                 }
                 // Indexes the copy, so removals from CorpoCAT do not shift the positions visited
                 // here.
                 for (int i = 0; i < lstCorpoCategoria.Count; i++)
                 {
                     // Targets additional fields that are not system fields.
                     if (!lstCorpoCategoria[i].CampoDiSistema && lstCorpoCategoria[i].CampoAggiuntivo)
                     {
                         // Additional fields that still reference a base table are kept. Only
                         // those with no table code, or code 0, are removed.
                         if (lstCorpoCategoria[i].CodTabella != null && lstCorpoCategoria[i].CodTabella != 0)
                             continue;
                         // Removes the same object reference from the live body.
                         this.CorpoCAT.Remove(lstCorpoCategoria[i]);
                     }
                 }
                 // Returns true even when nothing matched.
                 return true;
             }
             catch (Exception ex)
             {
                 ClsGestioneMessaggi.GeneraErrore(this, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                 return false;
             }
         }
        /// <summary>
        /// ritorna la lista dei CorpoCategoria di campi personalizzati (Campi Aggiuntivi) del corpo corrente
        /// </summary>
        /// <returns></returns>
         public List<CorpoCategoria> ValorizzaCampiPersonalizzatiByClasseCategoria()
         {
             NomeMetodo = "ValorizzaCampiPersonalizzatiByClasseCategoria";
             string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
             try
             {
                // Holds references to the body's own objects, not copies, so changes made through
                // the result affect the body.
                List<CorpoCategoria> lstCorpoCategoriaPersonalizzati = new List<CorpoCategoria>();
                foreach (CorpoCategoria c in this.CorpoCAT)
                {
                    // Only additional fields that are not system fields qualify.
                    if (!c.CampoDiSistema && c.CampoAggiuntivo)
                    {
                        // Fields that reference a base table or a base field are skipped, so only
                        // fully user-defined fields are returned. This is stricter than
                        // RimuoviCampiPersonalizzatiByClasseCategoria, which looks at the table
                        // code only.
                        if ((c.CodTabella != null && c.CodTabella != 0) || (c.CodCampo != null && c.CodCampo != 0))
                            continue;
                        // Added in body order.
                        lstCorpoCategoriaPersonalizzati.Add(c);
                    }
                }
                // Empty when the body has no such field. Null only after an exception, such as a
                // null body.
                return lstCorpoCategoriaPersonalizzati;
             }
             catch (Exception ex)
             {
                 ClsGestioneMessaggi.GeneraErrore(this, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                 return null;
             }
         }

        /// <summary>
        /// Estrae la posizione della riga del corpo successiva a quella corrente.
        /// </summary>
        /// <param name="iPosizioneCorrente">la posizione corrente</param>
        /// <returns>la posizione cercata, la corrente se è l'ultima, 1 se non trovata</returns>
        private int GetMinPosizioneMaggioreDiCorrente(int iPosizioneCorrente)
        {
            string NomeMetodo = "GetMinPosizioneMaggioreDiCorrente";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Works on list order, not on Posizione values, so it is meaningful only after
                // OrdinaCorpoByPosizione has sorted the body. Example with positions [2,5,9]:
                // current 5 returns 9.
                for (int i = 0; i < _corpoCategoria.Count(); i++)
                {
                    // Stops at the first element whose position equals the requested one.
                    if (_corpoCategoria[i].Posizione == iPosizioneCorrente)
                    {
                        // When the element is last, the current position comes back unchanged. In
                        // the [2,5,9] example, current 9 returns 9.
                        if ((i + 1) < _corpoCategoria.Count())
                            return Convert.ToInt32(_corpoCategoria[i + 1].Posizione);
                        else
                            return iPosizioneCorrente;
                    }
                }
                // A position that is not present returns 1. In the [2,5,9] example, current 7
                // returns 1.
                return 1;
            } 
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return 1;

            }
        }

        /// <summary>
        /// Estrae la posizione della riga del corpo precedente a quella corrente.
        /// </summary>
        /// <param name="iPosizioneCorrente">la posizione corrente</param>
        /// <returns>la posizione cercata, la corrente se è la prima, 1 se non trovata</returns>
        private int GetMaxPosizioneMinoreDiCorrente(int iPosizioneCorrente)
        {
            string NomeMetodo = "GetMaxPosizioneMinoreDiCorrente";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Mirror of the next-position lookup, also based on list order. With positions
                // [2,5,9], current 5 returns 2.
                for (int i = 0; i < _corpoCategoria.Count(); i++)
                {
                    if (_corpoCategoria[i].Posizione == iPosizioneCorrente)
                    {
                        // A match on the first element returns the current position, so current 2
                        // returns 2. A previous element with a null position converts to 0.
                        if (i > 0)
                            return Convert.ToInt32(_corpoCategoria[i - 1].Posizione);
                        else
                            return iPosizioneCorrente;
                    }
                }
                // A position that is not present returns 1.
                return 1;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return 1;
            }
        }

        /// <summary>
        /// Estrae il campo corpo categoria con il valore minimo di posizione presente.
        /// </summary>
        /// <returns>il campo cercata, se non esiste null</returns>
        private CorpoCategoria GetMinPosizione()
        {
            string NomeMetodo = "GetMinPosizione";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Starts from int.MaxValue so any real position is smaller.
            int iPosizione = int.MaxValue;
            try
            {
                // The default result is a new blank field, so an empty body or a body whose
                // positions are all null returns that blank object, not null.
                CorpoCategoria presente = new CorpoCategoria(senderPerGestore);
                foreach (CorpoCategoria c in _corpoCategoria)
                {
                    // A strict comparison keeps the first of several equal positions. Null
                    // positions never compare smaller, so they are never chosen.
                    if (c.Posizione < iPosizione)
                    {
                        iPosizione = Convert.ToInt32(c.Posizione);
                        presente = c;
                    }
                }
                // Returns the actual element from the body, so the caller can remove it by
                // reference.
                return presente;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Controlla se l'ordinamento della lista di corpoCategoria è coerente
        /// </summary>
        /// <returns>true se è coerente, false altrimenti</returns>
        private bool ValidaOrdinamentoLista()
        {
            string NomeMetodo = "ValidaOrdinamentoLista";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
           
            try
            {
                //controlla se ci sono due posizioni uguali                
                for (int i = 0; i < _corpoCategoria.Count; i++)
                {
                    // Each element is compared only with its successor.
                    int next = i + 1;
                    // The last element has no successor to compare with.
                    if (next < _corpoCategoria.Count)
                    {
                        // Adjacent positions must be strictly increasing. [1,2,4] passes, while
                        // [1,3,3] or a null position fails. An empty or one-element list passes.
                        if (!(_corpoCategoria[i].Posizione < _corpoCategoria[next].Posizione))
                            return false;
                    }
                }

                // The positions are strictly increasing in list order.
                return true;
            }
            catch(Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Ordina la lista di corpoCategoria secondo il parametro Posizione
        /// </summary>
        /// <returns>true se l'ordinamento è stato fatto correttamente, false altrimenti</returns>
        private bool OrdinaCorpoByPosizione()
        {
            string NomeMetodo = "OrdinaCorpoByPosizione";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The list is rebuilt only when its order is not already strictly increasing.
                if (!ValidaOrdinamentoLista())
                {
                    // Receives the elements in ascending position order.
                    List<CorpoCategoria> listaOrdinata = new List<CorpoCategoria>();
                    int count = _corpoCategoria.Count;
                    // The count is taken before the loop because elements are removed from
                    // _corpoCategoria as it runs.
                    for (int i = 0; i < count; i++)
                    {
                        // Selection sort: each pass removes the current minimum and appends it.
                        // With n fields that is about n squared comparisons. Equal positions keep
                        // their relative order, so [3,1,3] becomes [1,3,3].
                        CorpoCategoria min = GetMinPosizione();
                        if (min != null)
                        {
                            // Removing by reference shrinks the old list each pass until it is
                            // empty.
                            _corpoCategoria.Remove(min);
                            listaOrdinata.Add(min);
                        }
                    }
                    // The field now points to the new list, and the old list object is left empty.
                    _corpoCategoria = listaOrdinata;
                }
                // Returns true whether or not sorting was needed. False comes only from an
                // exception.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        #endregion

        /// <summary>
        /// sposta un campo su o giù a partire da una posizione
        /// </summary>
        /// <param name="iPosizioneCorrente">la posizione di partenza</param>
        /// <param name="direzione">la direzione (su o giù)</param>
        /// <returns>true se spostato, false altrimenti</returns>
        public bool Sposta(int iPosizioneCorrente, ClsStrutture.enumDirezioni direzione)
        {
            NomeMetodo = "Sposta";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Sorting first makes the neighbour lookups, which go by list order, find the
                // adjacent positions.
                if (OrdinaCorpoByPosizione())
                {
                    int iPosScambio;

                    // Moving up swaps with the previous element. Any other direction swaps with
                    // the next one.
                    if (direzione == ClsStrutture.enumDirezioni.Sopra)
                    {
                        // Position of the element just before the current one in the sorted list.
                        iPosScambio = GetMaxPosizioneMinoreDiCorrente(iPosizioneCorrente);
                        // Zero means the neighbour's position is 0 or null, and the move is
                        // refused.
                        if (iPosScambio != 0)
                        {
                            // Equal values mean the field is already first. Nothing changes, and
                            // the call still reports success.
                            if (iPosScambio != iPosizioneCorrente)
                            {
                                // Both elements are found before either position changes. Doing it
                                // the other way would leave two elements sharing a position, and
                                // the second lookup could return the wrong one. Example with
                                // [2,5,9], moving 5 up: the element at 2 becomes 5 and the element
                                // at 5 becomes 2. The list itself stays unsorted until the next
                                // OrdinaCorpoByPosizione.
                                CorpoCategoria primoDaScambiare = _corpoCategoria.Find(delegate(CorpoCategoria x) { return x.Posizione == iPosScambio; });
                                CorpoCategoria secondoDaScambiare = _corpoCategoria.Find(delegate(CorpoCategoria x) { return x.Posizione == iPosizioneCorrente; });
                                // Each lookup is checked separately, so a missing element simply
                                // keeps its value.
                                if (primoDaScambiare != null)
                                    primoDaScambiare.Posizione = iPosizioneCorrente;
                                if (secondoDaScambiare != null)
                                    secondoDaScambiare.Posizione = iPosScambio;                                
                            }
                            // Returned whenever a usable neighbour was found, including the no-op
                            // case.
                            return true;
                        }
                        // The neighbour's position is 0 or null.
                        return false;
                    }
                    else
                    {
                        // Position of the element just after the current one. The last element
                        // returns its own position.
                        iPosScambio = GetMinPosizioneMaggioreDiCorrente(iPosizioneCorrente);

                        // Equal values mean the field is already last, so nothing is swapped.
                        if (iPosScambio != iPosizioneCorrente)
                        {
                            // Each element is examined once, and the if/else-if prevents an
                            // element from being changed twice. The two positions therefore swap
                            // without a temporary variable, in either visiting order. Every
                            // element that shares one of the two positions is affected.
                            foreach (CorpoCategoria c in _corpoCategoria)
                            {

                                // The moving field takes the neighbour's position.
                                if (c.Posizione == iPosizioneCorrente)
                                {
                                    c.Posizione = iPosScambio;

                                }
                                else if (c.Posizione == iPosScambio)
                                {

                                    // The neighbour takes the moving field's old position.
                                    c.Posizione = iPosizioneCorrente;
                                }
                            }
                        }
                    }
                    // Success is reported for a swap and for a move past the last element alike.
                    return true;
                }
                else
                {
                    // Reached only when OrdinaCorpoByPosizione failed with an exception, which has
                    // already produced one message.
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, "Ordinamento errato.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Sposta un campo da una posizione in un'altra, con gestione dello scorrimento della posizione
        /// </summary>
        /// <param name="iPosizioneDestinazione">posizione di destinazione</param>
        /// <param name="iPosizioneOrigine">posizione originale</param>
        /// <param name="direzione">direzione dello spostamento</param>
        /// <returns></returns>
        public bool Sposta(int iPosizioneDestinazione, int iPosizioneOrigine, ClsStrutture.enumDirezioni direzione)
        {
            NomeMetodo = "Sposta";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Sorting first keeps list order and position values consistent before shifting.
                if (OrdinaCorpoByPosizione())
                {                    
                    // Moving up expects the destination to be lower than the origin. Everything in
                    // the range shifts one place toward higher positions to make room.
                    if (direzione == ClsStrutture.enumDirezioni.Sopra)
                    {
                        // All fields are visited, and only those inside the range change.
                        foreach (CorpoCategoria c in _corpoCategoria)
                        {
                            // The moved field goes straight to its destination.
                            if (c.Posizione == iPosizioneOrigine)
                            {
                                c.Posizione = iPosizioneDestinazione;
                            }
                            else if (c.Posizione >= iPosizioneDestinazione && c.Posizione <= iPosizioneOrigine)
                            {
                                // Example with positions 1 to 5, moving 4 to 2: the field at 4
                                // becomes 2, the one at 2 becomes 3, and the one at 3 becomes 4.
                                // Positions 1 and 5 do not change.
                                c.Posizione = c.Posizione + 1;
                            }
                        }
                    }
                    else
                    {
                        // Moving down expects the destination to be higher than the origin. Fields
                        // in between shift one place toward lower positions.
                        foreach (CorpoCategoria c in _corpoCategoria)
                        {
                            // The origin test comes first, so the moved field is never also
                            // shifted.
                            if (c.Posizione == iPosizioneOrigine)
                            {
                                c.Posizione = iPosizioneDestinazione;
                            }
                            else if (c.Posizione <= iPosizioneDestinazione && c.Posizione >= iPosizioneOrigine)
                            {
                                // Example with positions 1 to 5, moving 2 to 4: the field at 2
                                // becomes 4, the one at 3 becomes 2, and the one at 4 becomes 3.
                                c.Posizione = c.Posizione - 1;
                            }
                        }
                    }
                    return true;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, "Ordinamento errato.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// aggiorna il corpoCategoria in base ai dati provenienti dalla tabella base
        /// </summary>
        /// <param name="lstCorpoTB">la lista del corpoTabellaBase della tabella nuova associata</param>
        /// <param name="codiceTabellaBase">il codice della tabella base</param>
        /// <returns>true se l'aggiornamento è stato eseguito correttamente, false altrimenti</returns>
        public bool AggiornaCorpoByTabellaBase(List<CorpoTabellaBase> lstCorpoTB, int codiceTabellaBase)
        {
            string NomeMetodo = "AggiornaCorpoByTabellaBase";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A fresh group for this base table: the highest existing group plus one, or 0 if
                // the table is not yet in the body. With groups 0 and 1 present, the new fields
                // get group 2.
                int? iGruppo = GetCodiceGruppo(codiceTabellaBase);
                // The base-table header supplies the description used in the field names.
                TestaTabellaBase tt = TestaTabellaBase.GetByPk(codiceTabellaBase);
                
                foreach (CorpoTabellaBase c in lstCorpoTB)
                {
                    // Each base-table field becomes a new body field with its type, length, flags
                    // and default.
                    CorpoCategoria cat = ValorizzaCorpoCategoriaByTabellaBase(c, codiceTabellaBase);
                    // New objects carry no number. Each GetNumCampo call also sees the fields
                    // added in earlier iterations, so numbers are consecutive: with a maximum of
                    // 12, three fields get 13, 14 and 15.
                    if (cat.NumCampo == null || cat.NumCampo == 0)
                        cat.NumCampo = GetNumCampo();
                    // Positions are assigned the same way, continuing after the current maximum
                    // position.
                    if (cat.Posizione == null || cat.Posizione == 0)
                        cat.Posizione = GetPosizione();
                    
                    // All fields from this call share the group computed before the loop.
                    cat.CodGruppo = iGruppo;
                    // The name combines table description, field name and group. Table "T", field
                    // "Cod" and group 2 give "T!Cod_2", so repeated inclusions of one table get
                    // distinct names.
                    cat.Nome = tt.Descrizione + "!" + cat.Nome + "_" + cat.CodGruppo;

                    // Readable origin label, for example "T (gruppo 2)".
                    cat.TabellaBaseProvenienza = GetTabellaProvenienza(codiceTabellaBase, cat.CodGruppo);
                    // Appended to the live body. A null result from the conversion throws earlier
                    // and ends the whole method with false.
                    _corpoCategoria.Add(cat);
                }
                // All fields of the base table were added as one new group.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
            
        }

        /// <summary>
        /// aggiorna il corpoCategoria in base ai dati provenienti dalla tabella base
        /// </summary>
        /// <param name="lstCorpoTB">la lista del corpoTabellaBase della tabella nuova associata</param>
        /// <param name="codiceTabellaBase">il codice della tabella base</param>
        /// <param name="gruppo">il gruppo su cui eseguire l'aggiornamento</param>
        /// <returns>true se l'aggiornamento viene fatto correttamente, false altrimenti</returns>
        public bool AggiornaCorpoByTabellaBase(List<CorpoTabellaBase> lstCorpoTB, int codiceTabellaBase, int gruppo)
        {
            string NomeMetodo = "AggiornaCorpoByTabellaBase";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The description is used when naming any newly added field.
                TestaTabellaBase tt = TestaTabellaBase.GetByPk(codiceTabellaBase);
                
                //aggiorno campi aggiunti aggiungendoli
                foreach (CorpoTabellaBase c in lstCorpoTB)
                {
                    // A base field counts as already present when a body field has the same table,
                    // group and field code.
                    if (CorpoCAT.Find(delegate(CorpoCategoria c1) { return (c1.CodTabella == codiceTabellaBase && c1.CodGruppo == gruppo && c1.CodCampo == c.CodCampo); }) == null)
                    {
                        // Missing base fields are added with the same numbering and positioning
                        // rules as the overload that creates a new group.
                        CorpoCategoria cat = ValorizzaCorpoCategoriaByTabellaBase(c, codiceTabellaBase);
                        if (cat.NumCampo == null || cat.NumCampo == 0)
                            cat.NumCampo = GetNumCampo();
                        if (cat.Posizione == null || cat.Posizione == 0)
                            cat.Posizione = GetPosizione();

                        // Added fields join the requested group rather than a new one.
                        cat.CodGruppo = gruppo;
                        cat.TabellaBaseProvenienza = GetTabellaProvenienza(codiceTabellaBase, gruppo);
                        // Same naming pattern, for example "T!Cod_1" for group 1.
                        cat.Nome = tt.Descrizione + "!" + cat.Nome + "_" + gruppo;
                        CorpoCAT.Add(cat);
                    }
                }
                // FindAll returns a separate list, so removing from _corpoCategoria inside this
                // loop leaves the enumeration undisturbed. Body fields of this table and group
                // that no longer appear among the base fields are removed. The match also requires
                // the base rows to carry this table code, so rows with a different CodTabella
                // count as absent.
                foreach (CorpoCategoria c in CorpoCAT.FindAll(delegate(CorpoCategoria c1) { return (c1.CodTabella == codiceTabellaBase && c1.CodGruppo == gruppo); }))
                {
                    //aggiorno i campi tolti cancellandoli
                    if (lstCorpoTB.Find(delegate(CorpoTabellaBase c1) { return (c1.CodTabella == codiceTabellaBase && c1.CodCampo == c.CodCampo); }) == null)                    
                    {
                        // Removal is by reference from the live body.
                        _corpoCategoria.Remove(c);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }            
        }

        public bool AggiungiCorpoByCampiPersonalizzati(List<CorpoCategoria> lstCorpoCampiPersonalizzati)
        {
            string NomeMetodo = "AggiungiCorpoByCampiPersonalizzati";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Each field is adjusted in place and then appended, so the caller's objects
                // become part of the body.
                foreach (CorpoCategoria c in lstCorpoCampiPersonalizzati)
                {
                    // Names longer than two characters are prefixed only when they do not already
                    // begin with "E!". "Note" becomes "E!Note" and "E!Note" stays as is.
                    if (c.Nome.Length > 2)
                    {
                        // Case-sensitive check on the first two characters.
                        if (!c.Nome.Substring(0, 2).Equals("E!"))
                            c.Nome = "E!" + c.Nome;
                    }
                    else
                        c.Nome = "E!" + c.Nome;
                    // Only a NumCampo of exactly 0 is renumbered here. A null value stays null and
                    // gets a number from GetListaCorpoDB on insert.
                    if (c.NumCampo == 0)
                        c.NumCampo = GetNumCampo();
                    // These flags and cleared codes mark the field as user-defined and unrelated
                    // to any base table. That is exactly what
                    // ValorizzaCampiPersonalizzatiByClasseCategoria filters on.
                    c.CampoAggiuntivo = true;
                    c.CampoDiSistema = false;
                    c.NascondiAdUtente = false;
                    c.ChiavePrimaria = false;
                    c.CodCampo = null;
                    c.CodGruppo = null;
                    c.CodTabella = null;
                    c.TabellaBaseProvenienza = string.Empty;
                    // Like the number, only a position of 0 is replaced with the next free
                    // position.
                    if (c.Posizione == 0)
                        c.Posizione = GetPosizione();
                    // Appended after all adjustments. A null body throws, and the method returns
                    // false.
                    _corpoCategoria.Add(c);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Ritorna il numero campo massimo +1 per la lista corrente di CorpoCategoria
        /// </summary>
        /// <returns></returns>
        private int? GetNumCampo()
        {
            string NomeMetodo = "GetNumCampo";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Null numbers are skipped, because the lifted comparison is false. An empty body
                // gives 1.
                int maxNumCampo=0;
                // Scans the whole body, including fields added earlier in the same calling loop.
                foreach (CorpoCategoria c in _corpoCategoria)
                {
                    if (c.NumCampo > maxNumCampo)
                        maxNumCampo = Convert.ToInt32(c.NumCampo);
                }
                // The next free number. For numbers [3,9,4] the result is 10.
                maxNumCampo = maxNumCampo + 1;
                return maxNumCampo;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                // Null only after an exception, for example a null body. The caller then stores
                // null as the number.
                return null;
            }
        }

        /// <summary>
        /// Ritorna il numero posizione massimo +1 per la lista corrente di CorpoCategoria
        /// </summary>
        /// <returns></returns>
        private int? GetPosizione()
        {
            string NomeMetodo = "GetNumCampo";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Same scan as GetNumCampo but over positions. Positions [3,7,5] give 8.
                int maxPosizione = 0;
                foreach (CorpoCategoria c in _corpoCategoria)
                {
                    if (c.Posizione > maxPosizione)
                        maxPosizione = Convert.ToInt32(c.Posizione);
                }
                maxPosizione = maxPosizione + 1;
                // The position that puts the field at the end of the current order.
                return maxPosizione;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }
           

        /// <summary>
        /// Ritorna il codice della tabella base più il gruppo
        /// </summary>
        /// <param name="codiceTabellaBase"></param>
        /// <param name="codiceGruppo"></param>
        /// <returns></returns>
        private string GetTabellaProvenienza(int codiceTabellaBase, int? codiceGruppo)
        {
            string NomeMetodo = "GetTabellaProvenienza";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Without a group there is no origin label, and an empty string is returned.
                if (codiceGruppo.HasValue)
                {
                    // The base-table header is read only when a label is needed.
                    TestaTabellaBase tt = TestaTabellaBase.GetByPk(codiceTabellaBase);
                    return tt.Descrizione + " (gruppo " + codiceGruppo + ")";                
                }
                // Fields without a group get an empty origin.
                return string.Empty;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return string.Empty;
            }
        }

        /// <summary>
        /// se la tabella base esiste nel corpo del prospetto chiamante, ritorno il numero di codice del gruppo +1
        /// </summary>
        /// <param name="codiceTabellaBase"></param>
        /// <returns></returns>
        private int? GetCodiceGruppo(int codiceTabellaBase)
        {
            string NomeMetodo = "GetCodiceGruppo";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Tracks whether any field already uses this base table. Without it, a maximum
                // group of 0 could not be told apart from an absent table.
                bool esiste=false;
                int maxGruppo=0;
                // Scans the live body through the property.
                foreach (CorpoCategoria c in CorpoCAT)
                {
                    // Only fields from the requested base table count.
                    if (c.CodTabella == codiceTabellaBase)
                    {
                        esiste = true;
                        // Null group codes are ignored by the lifted comparison.
                        if (c.CodGruppo > maxGruppo)
                            maxGruppo = Convert.ToInt32(c.CodGruppo);
                    }
                }

                // Present: maximum + 1, so groups 0 and 1 give 2. Absent: 0, which becomes the
                // first group.
                if (esiste)
                    return maxGruppo + 1;
                else
                    return maxGruppo;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }
       

        public static CorpoCategoria ValorizzaCorpoCategoriaByTabellaBase(CorpoTabellaBase c, int? codiceTabellaBase)
        {
            string NomeMetodo = "ValorizzaCorpoCategoriaByTabellaBase";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Built without a sender. It gets the instance sender later, in
                // ValidaListaCorpoCategoria.
                CorpoCategoria cat = new CorpoCategoria(null);
                cat.CampoAggiuntivo = false;
                cat.CampoDiSistema = false;
                cat.NascondiAdUtente = false;
                // "S" maps to true and any other value to false, the same convention used in
                // GetCorpoBF.
                cat.ChiavePrimaria = (c.ChiavePrimaria=="S")? true : false;
                cat.CodCampo = c.CodCampo;
                // Number, position and group are left for the caller to fill in.
                cat.CodTabella = codiceTabellaBase;
                cat.Descrizione = c.DescrizioneCategoria;
                cat.Lunghezza = c.Lunghezza;
                cat.Metadato = c.Metadato;
                cat.Nome = c.Nome;                    
                // Fields taken from a base table start as not mandatory, whatever the base table
                // says.
                cat.Obbligatorio = false;
                cat.Tipo = c.Tipo;
                cat.Univoco = (c.Univoco =="S") ? true : false;
                cat.ValDefault = c.ValDefault;
                return cat;
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                // Static, so the error goes to the static sender, and null is returned. Callers
                // then throw when they use the result.
                return null;
            }
        }

        /// <summary>
        /// estrae la massima posizione delle strutture prospettiche per la prospettiva caricata
        /// </summary>
        /// <returns></returns>
        public int GetMaxPosizioneDB()
        {
            // Reads the maximum position stored in the database for the loaded header's code, not
            // the in-memory body.
            return DB.StrutturaProspettive.GetPosizioneMassima(this.TestataCAT.Codice);
        }

        #region Metodi per gestire i campi aggiuntivi
        /// <summary>
        /// controlla se il CorpoCategoria contiene il campo di sistema
        /// </summary>
        /// <param name="nomeCampoSistema"></param>
        /// <returns></returns>
        private bool EsiteCampoSistema(string nomeCampoSistema)
        {
            // A null body means none of the system fields exists yet.
            if (_corpoCategoria == null) return false;
            foreach (CorpoCategoria c in _corpoCategoria)
            {
                // Matches by name only, not by the CampoDiSistema flag. A user field that carries
                // a system field's exact name therefore stops that system field from being added.
                // The comparison is case-sensitive.
                if (c.Nome.Equals(nomeCampoSistema))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// ritorna il numero campo per il campo di sistema passato in input
        /// </summary>
        /// <param name="nomeCampoSistema"></param>
        /// <returns></returns>
        private int GetNumCampoSistema(string nomeCampoSistema)
        {
            // With a null body, 0 is returned, which callers treat as not found.
            if (_corpoCategoria == null) return 0;
            foreach (CorpoCategoria c in _corpoCategoria)
            {
                // NumCampo.Value throws when the field has no number. ValorizzaDB_ByClsCategoria
                // calls this only after GetListaCorpoDB has numbered every field on insert.
                if (c.Nome.Equals(nomeCampoSistema))
                    return c.NumCampo.Value;
            }
            // No field has the given name.
            return 0;
        }

        /// <summary>
        /// aggiunge i campi di sistema nel CorpoCategoria
        /// </summary>        
        private void AggiungiCampiDiSistema()
        {
            #region "Aggiunta Campi Nuovi"
            #region PathFile
            //PathFile
            if (!EsiteCampoSistema("PathFile"))
            {
                // Each block adds one system field only when no field of that name exists, so
                // repeated saves add nothing twice. Block order sets the positions. With a maximum
                // position of 10 and none of these fields present, PathFile gets 11,
                // ModalitaVisualizzazione 12, and so on, because each GetPosizione call sees the
                // fields already appended.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                // Number and category code stay null here. GetListaCorpoDB sets both on insert.
                // Visibile false keeps the field out of AggiornaCorpoAssociazioneDaCorpoCategoria,
                // which handles visible fields only. CriptaCategoria and VerificaCategoria read
                // this column from each record.
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "File Collegato"; cc.Lunghezza = (short)255; cc.Metadato = null; cc.Nome = "PathFile"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = false;
                // This guard lets the method work when the body was never assigned, so these
                // fields can be the first ones in it.
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion PathFile
            #region ModalitaVisualizzazione
            //ModalitaVisualizzazione
            if (!EsiteCampoSistema("ModalitaVisualizzazione"))
            {
                // Numeric, hidden field with a default value of 3.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Modalità Visualizzazione"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "ModalitaVisualizzazione"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "3"; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion ModalitaVisualizzazione
            #region FirmaDigitale
            //FirmaDigitale
            if (!EsiteCampoSistema("FirmaDigitale"))
            {
                // Single-character field, defaulting to "N". CriptaCategoria, VerificaCategoria
                // and DECriptaCategoria read it and treat "S" as signed.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "File Firmato"; cc.Lunghezza = (short)1; cc.Metadato = null; cc.Nome = "FirmaDigitale"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "N"; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion FirmaDigitale
            #region OperatoreCreatore
            //OperatoreCreatore
            if (!EsiteCampoSistema("OperatoreCreatore"))
            {
                // Visible text field of length 40 holding the creating user.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Utente Creatore"; cc.Lunghezza = (short)40; cc.Metadato = null; cc.Nome = "OperatoreCreatore"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion OperatoreCreatore
            #region DataCreazione
            //DataCreazione
            if (!EsiteCampoSistema("DataCreazione"))
            {
                // Date-typed field with a fixed default.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Data Creazione"; cc.Lunghezza = (short)10; cc.Metadato = null; cc.Nome = "DataCreazione"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "D"; cc.Univoco = false; cc.ValDefault = "01/01/1900"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion DataCreazione
            #region OperatoreUltimaModifica
            //OperatoreUltimaModifica
            if (!EsiteCampoSistema("OperatoreUltimaModifica"))
            {
                // Visible text field of length 40 holding the last modifying user.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Utente Ultima Modifica"; cc.Lunghezza = (short)40; cc.Metadato = null; cc.Nome = "OperatoreUltimaModifica"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion OperatoreUltimaModifica
            #region DataUltimaModifica
            //DataUltimaModifica
            if (!EsiteCampoSistema("DataUltimaModifica"))
            {
                // GetDocumentiCategoria orders its CTE by this column, so paging follows this
                // field.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Data Ultima Modifica"; cc.Lunghezza = (short)10; cc.Metadato = null; cc.Nome = "DataUltimaModifica"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "D"; cc.Univoco = false; cc.ValDefault = "01/01/1900"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion DataUltimaModifica
            #region BarcodeNTSP
            //BarcodeNTSP
            if (!EsiteCampoSistema("BarcodeNTSP"))
            {
                // Visible text field of length 100, empty by default.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Barcode NTSP"; cc.Lunghezza = (short)100; cc.Metadato = null; cc.Nome = "BarcodeNTSP"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion BarcodeNTSP
            #region NomeFileOriginale
            //NomeFileOriginale
            if (!EsiteCampoSistema("NomeFileOriginale"))
            {
                // GetDocumentiCategoria returns a trimmed copy of this column under the alias
                // NomeFileOriginaleRegola.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Nome File Originale"; cc.Lunghezza = (short)200; cc.Metadato = null; cc.Nome = "NomeFileOriginale"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion NomeFileOriginale
            #region IdCampo
            //IdCampo
            if (!EsiteCampoSistema("IdCampo"))
            {
                // Mandatory numeric field. GetDocumentiCategoria joins on it and uses it as the
                // secondary sort key. The encryption routines read it as the record id.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "IdCampo"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "IdCampo"; cc.NumCampo = null; cc.Obbligatorio = true; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "0"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion IdCampo
            #region CodiceDitta
            //CodiceDitta
            if (!EsiteCampoSistema("CodiceDitta"))
            {
                // The company filter built in GetDocumentiCategoria and the rows read by the
                // encryption routines both rely on this column.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                // NascondiAdUtente is assigned twice on this line. The later true wins, so this
                // field is hidden from users and also not visible.
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "CodiceDitta"; cc.Lunghezza = (short)15; cc.Metadato = null; cc.Nome = "CodiceDitta"; cc.NumCampo = null; cc.Obbligatorio = true; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = false; cc.NascondiAdUtente = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion CodiceDitta
            #region UltimaRevisione
            //Ultima revisione
            if (!EsiteCampoSistema("Ultima Revisione"))
            {
                // The name contains a space. GetDocumentiCategoria looks this field up by that
                // exact name and keeps only rows equal to the default "S" set here.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Ultima Revisione"; cc.Lunghezza = (short)1; cc.Metadato = null; cc.Nome = "Ultima Revisione"; cc.NumCampo = null; cc.Obbligatorio = true; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "S"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion UltimaRevisione
            #region NumeroRevisione
            //Numero di revisione
            if (!EsiteCampoSistema("Numero Revisione"))
            {
                // Mandatory numeric field, defaulting to 0. Its name also contains a space.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Revisione"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "Numero Revisione"; cc.NumCampo = null; cc.Obbligatorio = true; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "0"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion NumeroRevisione
            #region PadreRevisione
            //revisione nuova
            if (!EsiteCampoSistema("Padre Revisione"))
            {
                // Mandatory numeric field, defaulting to 0.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Id Doc Revisione 0"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "Padre Revisione"; cc.NumCampo = null; cc.Obbligatorio = true; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "0"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion PadreRevisione
            #region Integrazione con doceasy
            //Riferimento id oggetto
            if (!EsiteCampoSistema("ID oggetto doceasy"))
            {
                // First of the two integration fields. It is hidden from users and not visible,
                // with room for 500 characters.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = true; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Id Oggetto DocEasy"; cc.Lunghezza = (short)500; cc.Metadato = null; cc.Nome = "ID oggetto doceasy"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion Integrazione con doceasy
            #region Integrazione con doceasy
            //Riferimento stato
            if (!EsiteCampoSistema("ID stato doceasy"))
            {
                // Second integration field. It is not visible but not flagged hidden from users.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Stato DocEasy"; cc.Lunghezza = (short)100; cc.Metadato = null; cc.Nome = "ID stato doceasy"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion Integrazione con doceasy
            #region ID email
            //Riferimento id email
            if (!EsiteCampoSistema("ID email"))
            {
                // Visible text field of length 500, empty by default.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Id e mail "; cc.Lunghezza = (short)500; cc.Metadato = null; cc.Nome = "ID email"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion ID email

            #region Date ed utenti ultimo estrazione file
            //utente estrazione file
            if (!EsiteCampoSistema("UtenteFileEstratto"))
            {
                // The next three fields record a file extraction: user, time and path.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Utente file estratto"; cc.Lunghezza = (short)50; cc.Metadato = null; cc.Nome = "UtenteFileEstratto"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            //data estrazione file
            if (!EsiteCampoSistema("DataFileEstratto"))
            {
                // Stored as text type of length 19, with a default in date-time text form.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Data estrazione file"; cc.Lunghezza = (short)19; cc.Metadato = null; cc.Nome = "DataFileEstratto"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "01/01/1900 00:00:00"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            //percorso file estrazione
            if (!EsiteCampoSistema("PathFileEstratto"))
            {
                // Length 4000, not visible.
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Percorso estrazione file"; cc.Lunghezza = (short)4000; cc.Metadato = null; cc.Nome = "PathFileEstratto"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = ""; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion Date ed utenti ultimo estrazione file
            #region "Storicizzato" e "Storicizzabile"
            //Storicizzato
            if (!EsiteCampoSistema("Storicizzato"))
            {
                // Single-character field, defaulting to "N".
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Storicizzato"; cc.Lunghezza = (short)1; cc.Metadato = null; cc.Nome = "Storicizzato"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "N"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            //Storicizzabile
            if (!EsiteCampoSistema("Storicizzabile"))
            {
                // Single-character field, defaulting to "S".
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Storicizzabile"; cc.Lunghezza = (short)1; cc.Metadato = null; cc.Nome = "Storicizzabile"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "S"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Storicizzato" e "Storicizzabile"         
            #region "Codice Backup"
            // Hidden from users and not visible, 500 characters long.
            if (!EsiteCampoSistema("Codice backup"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = true; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Codice backup"; cc.Lunghezza = (short)500; cc.Metadato = null; cc.Nome = "Codice backup"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = false;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Codice Backup"
            #region "Tipo Protocollo"
            // Text field of length 50. It is added even when the header has no protocol type.
            if (!EsiteCampoSistema("Tipo Protocollo"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Tipo Protocollo"; cc.Lunghezza = (short)50; cc.Metadato = null; cc.Nome = "Tipo Protocollo"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Tipo Protocollo"
            #region "Serie Protocollo"
            // Text field of length 50, empty by default.
            if (!EsiteCampoSistema("Serie Protocollo"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Serie Protocollo"; cc.Lunghezza = (short)50; cc.Metadato = null; cc.Nome = "Serie Protocollo"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = string.Empty; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Serie Protocollo"
            #region "Numero Protocollo"
            // Numeric field, defaulting to 0.
            if (!EsiteCampoSistema("Numero Protocollo"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Numero Protocollo"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "Numero Protocollo"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "0"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Numero Protocollo"
            #region "Data scadenza certificato"
            // Date-typed field with a fixed far-off default.
            if (!EsiteCampoSistema("Data scadenza certificato"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Data scadenza certificato"; cc.Lunghezza = (short)10; cc.Metadato = null; cc.Nome = "Data scadenza certificato"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "D"; cc.Univoco = false; cc.ValDefault = "31/12/2099"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "Data scadenza certificato"
            #region "DocumentoCriptato"
            // Single-character field, defaulting to "N".
            if (!EsiteCampoSistema("Documento Criptato"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Documento Criptato"; cc.Lunghezza = (short)1; cc.Metadato = null; cc.Nome = "Documento Criptato"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "A"; cc.Univoco = false; cc.ValDefault = "N"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "DocumentoCriptato"
            #region "NumeroPagine"
            // Last of the system fields, so it gets the highest position among those added in one
            // call.
            if (!EsiteCampoSistema("Numero pagine"))
            {
                CorpoCategoria cc = new CorpoCategoria(this.senderPerGestore);
                cc.CampoAggiuntivo = false; cc.CampoDiSistema = true; cc.NascondiAdUtente = false; cc.ChiavePrimaria = false; cc.CodCampo = null; cc.CodCategoria = null;
                cc.CodGruppo = null; cc.CodTabella = null; cc.Descrizione = "Numero pagine"; cc.Lunghezza = (short)9; cc.Metadato = null; cc.Nome = "Numero pagine"; cc.NumCampo = null; cc.Obbligatorio = false; cc.Posizione = GetPosizione(); cc.Tipo = "N"; cc.Univoco = false; cc.ValDefault = "0"; cc.Visibile = true;
                if (_corpoCategoria == null)
                    _corpoCategoria = new List<CorpoCategoria>();
                _corpoCategoria.Add(cc);
            }
            #endregion "NumeroPagine"
             
            #endregion "Aggiunta Campi Nuovi"
        }
        #endregion

        #region metodi di conversione in oggetti per DB
        /// <summary>
        /// Converte un CorpoCategoria in un oggetto dbNet necessario per le operazioni sul db
        /// </summary>        
        /// <param name="corpoBF"></param>
        /// <returns></returns>
        public static DB.StrutturaProspettive GetCorpoDB(CorpoCategoria corpoBF)        
        {
            string NomeMetodo = "GetCorpoDB";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // A null field converts to null, so the resulting list can contain null entries.
            if (corpoBF == null)
                return null;
            DB.StrutturaProspettive corpoDB = new DB.StrutturaProspettive();
            // Booleans are stored as "S"/"N" text. GetCorpoBF reverses the mapping.
            corpoDB.CampoAggiuntivo = corpoBF.CampoAggiuntivo? "S":"N";
            corpoDB.CampoDiSistema = corpoBF.CampoDiSistema?"S":"N";
            corpoDB.ChiavePrimaria = corpoBF.ChiavePrimaria?"S":"N";
            corpoDB.CodCampo = corpoBF.CodCampo;
            corpoDB.CodGruppo = corpoBF.CodGruppo;
            // The category code is stored in the CodScheda column.
            corpoDB.CodScheda= corpoBF.CodCategoria;
            corpoDB.CodTabella = corpoBF.CodTabella;
            
            //se il valdefault è *, allora devo inserire la data 01/01/1800
            if (corpoBF.ValDefault == "*")
                corpoDB.ValDefault = DateTime.Parse("01/01/1800").ToShortDateString();
            else
                corpoDB.ValDefault = corpoBF.ValDefault;
            // ValDefault has just been copied, except that "*" becomes the fixed date literal in
            // the code. It is parsed and then formatted with the current culture's short date
            // pattern, so the stored text depends on the thread culture.
            corpoDB.Lunghezza = corpoBF.Lunghezza;
            corpoDB.Metadato = corpoBF.Metadato;
            corpoDB.Descrizione = corpoBF.Descrizione;
            corpoDB.Nome = corpoBF.Nome;
            corpoDB.NumCampo = corpoBF.NumCampo;
            corpoDB.Posizione = corpoBF.Posizione;
            corpoDB.Obbligatorio = corpoBF.Obbligatorio ? "S" : "N";
            corpoDB.Visibile = corpoBF.Visibile? "S":"N";
            corpoDB.Univoco = corpoBF.Univoco ? "S" : "N";
            corpoDB.Tipo = corpoBF.Tipo;
            corpoDB.NascondiAdUtente = corpoBF.NascondiAdUtente ? "S":"N";
            // A new object every time. Nothing links it back to the source field.
            return corpoDB;
        }
        /// <summary>
        /// Converte la lista corpo categoria in una lista per DB 
        /// </summary>  
        /// <param name="operazione"></param>
        /// <param name="Codice"></param>
        /// <returns></returns>
        private List<DB.StrutturaProspettive> GetListaCorpoDB( ClsStrutture.enumOperazione operazione, int Codice)
        {
            string NomeMetodo = "GetListaCampiTabellaByTabellaBase";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // One database object per body field, in body order.
                List<DB.StrutturaProspettive> lstStrutturaProspettive = new List<DB.StrutturaProspettive>();
                // Only inserts assign the new category code and fill in missing field numbers.
                // Other operations convert the body as it is.
                if (operazione == ClsStrutture.enumOperazione.aggiungi)
                {
                    // The highest existing number is the starting point for the new ones.
                    int maxNumCampo = GetMaxNumCampo(this.CorpoCAT);
                    foreach (CorpoCategoria c in CorpoCAT)
                    {
                        // Set before the skip below, so every field, numbered or not, receives the
                        // new category code.
                        c.CodCategoria = Codice;
                        // Fields that already have a nonzero number keep it.
                        if (c.NumCampo != null && c.NumCampo != 0)
                            continue;
                        // Unnumbered fields are numbered in list order. Numbers [1,2,null,5,null]
                        // become [1,2,6,5,7].
                        c.NumCampo = maxNumCampo + 1;
                        maxNumCampo++;
                    }
                }
                // Every field is converted, including the system fields appended earlier in the
                // save.
                foreach (CorpoCategoria c in CorpoCAT)
                {
                    DB.StrutturaProspettive corpoDb = GetCorpoDB(c);
                    lstStrutturaProspettive.Add(corpoDb);
                }
                // Same length as the body.
                return lstStrutturaProspettive;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                // A null body on an insert throws in GetMaxNumCampo, and null is returned here.
                return null;
            }
        }
        /// <summary>
        /// The parameter shadows the CorpoCAT property inside this method.
        /// </summary>
        private int GetMaxNumCampo(List<CorpoCategoria> CorpoCAT)
        {
            int maxNumCampo = 0;
            foreach (CorpoCategoria c in CorpoCAT)
            {
                // Null numbers are ignored. An empty list gives 0.
                if (c.NumCampo > maxNumCampo)
                    maxNumCampo = Convert.ToInt32(c.NumCampo);
            }
            // The highest number, not the next free one.
            return maxNumCampo;
        }

        /// <summary>
        /// Converte la struttura categorie in una lista compatibilie con il db
        /// </summary>
        /// <param name="testataProspettiva"></param>
        /// <param name="lstCatCorpoBF"></param>
        /// <param name="lstDirittiGruppi"></param>
        /// <param name="lstDirittiDitta"></param>
        /// <param name="lstregoleFile"></param>
        /// <param name="lstUtVisibilita"></param>
        /// <param name="categoriaAssociazione"></param>
        /// <param name="catAssCorpo"></param>
        /// <returns></returns>
        private bool ValorizzaDB_ByClsCategoria(ClsStrutture.enumOperazione operazione,
            out DB.TestataProspettiva testataProspettiva, out List<DB.StrutturaProspettive> lstCatCorpoBF, out List<DB.DirittiGruppi> lstDirittiGruppi, out List<DB.DirittiDitta> lstDirittiDitta,
            out List<DB.RegolaNomeFile> lstregoleFile, out List<DB.UtenteVisibilita> lstUtVisibilita, out DB.AS_Categorie categoriaAssociazione, out List<DB.AS_CampiCategorie> catAssCorpo,
            out List<DB.ClsBarcodeMappatura> lstCodBarcodeMappature)
        {
            string NomeMetodo = "ValorizzaDB_ByClsCategoria";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The header is converted first because its code is needed by the body and barcode
                // conversions. On insert this is the new code from GetProgressivo.
                testataProspettiva = GetTestataDB(operazione);
                // A null header throws here, and the catch below returns false.
                lstCatCorpoBF = GetListaCorpoDB(operazione, Convert.ToInt32(testataProspettiva.Codice));
                // Rights lists are converted from the instance lists with no extra checks.
                lstDirittiGruppi = ClsDirittiGruppi.GetListaDirittiGruppiByBF(this._lstDirittiGruppi);
                lstDirittiDitta = ClsDirittiDitta.GetListaDirittiDittaByBF(this._lstDirittiDitta);
                string messErrore = string.Empty;
                // Invalid rules are dropped from the instance, and their messages are collected.
                _regolaNomeFile = Valida(_regolaNomeFile, CorpoCAT, out messErrore);
                // Only the rules that passed are converted for saving.
                lstregoleFile = ClsRegolaNomeFile.GetListaRegoleNomeFile(_regolaNomeFile);

                // On insert, visibility entries that refer to system fields are re-pointed to the
                // matching field numbers in this category.
                if (operazione == ClsStrutture.enumOperazione.aggiungi)
                {
                    // Requires UtenteVisibilita to be non-null on insert, or the foreach throws
                    // and the save fails.
                    foreach (ClsUtenteVisibilita c in _utenteVisibilita)
                    {
                        // Entries already marked as copied are left as they are.
                        if (c.Copiato == false)
                        {
                            // The field definition is read from the database using the entry's own
                            // category and field codes, which identify the field it currently
                            // refers to.
                            CorpoCategoria cat = GetByCodiceSchedaNumCampo(c.CodCategoria, c.CodCampo);
                            // Only system fields can be remapped, because the same name is
                            // guaranteed to exist in every category after AggiungiCampiDiSistema.
                            if (cat != null && cat.CampoDiSistema == true)
                            {
                                // Finds the field with the same name in this body. GetListaCorpoDB
                                // has just numbered it on insert.
                                int numCampo = GetNumCampoSistema(cat.Nome);
                                if (numCampo > 0)
                                {
                                    // The entry now points to this category's field number and
                                    // counts as copied.
                                    c.CodCampo = numCampo;
                                    c.Copiato = true;
                                }
                            }
                        }
                    }
                    // Entries that could not be remapped are discarded here.
                    List<ClsUtenteVisibilita> lstUtenteVisibilitaDaSalvare = new List<ClsUtenteVisibilita>();
                    //salvo solo gli oggetti copiati
                    foreach (ClsUtenteVisibilita u in _utenteVisibilita)
                    {
                        if (u.Copiato == true)
                            lstUtenteVisibilitaDaSalvare.Add(u);
                    }
                    // Goes through the property, so the instance keeps only the remapped entries
                    // afterwards.
                    UtenteVisibilita = lstUtenteVisibilitaDaSalvare;
                }

                // Converts the current visibility list. On insert this is the filtered list.
                lstUtVisibilita = ClsUtenteVisibilita.GetListaUtenteVisibilita(this._utenteVisibilita);
                // The static sender of ClsBarcodeMappatura is set so its conversion reports to
                // this instance's handler. This affects every later use of that class.
                ClsBarcodeMappatura.senderStatico = senderPerGestore;
                // Barcode mappings are converted with the header's code, which is the new one on
                // insert.
                lstCodBarcodeMappature = ClsBarcodeMappatura.GetBarcodeMappaturaDB(Convert.ToInt32(testataProspettiva.Codice), this._barcodeMappatura);
                // The association is converted only for modifications. Inserts and deletions pass
                // null association objects to the DB layer.
                if (operazione == ClsStrutture.enumOperazione.modifica)
                    ClsAssCategoriaTipoDocumento.GetOggettiDB(Convert.ToInt32(testataProspettiva.Codice), this._associazioneTipoDocumento,
                        out categoriaAssociazione, out catAssCorpo);
                else
                {
                    // No association objects for insert or delete.
                    categoriaAssociazione = null;
                    catAssCorpo = null;
                }
                // All outputs are assigned, so the caller may use them.
                return true;

            }
            catch (Exception ex)
            {
                // C# requires every out parameter to be assigned before leaving, so all of them
                // are nulled before the error is reported.
                testataProspettiva = null;
                lstCatCorpoBF = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;
                lstregoleFile = null;
                lstUtVisibilita = null;
                categoriaAssociazione = null;
                catAssCorpo = null;
                lstCodBarcodeMappature = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        /// <summary>
        /// aggiorna e popola :                 : CB_As_CampiCategorie            - CorpoAssociazione TBase
        ///                   CodiceDitta       :  ... che qui è sempre della ditta corrente
        ///                   CodScheda         : CorpBF.CodCategoria - CorpAss.CatCodCategoria    
        ///                   NumCampo          : CorpBF.NumCampo     - CorpAss.CatNumCampo   
        ///                   CodCampoTPDoc     :                     - CorpAss.TPCodCampoTipoDocumento
        ///                   (tutto il resto di CorpAss NON viene trattato) 
        /// AssociazioniTBase: CB_As_CampiCategorie - CorpAss  ==  CorpSchCat - CorpBF
        /// </summary>
        /// <returns></returns>
        public bool AggiornaCorpoAssociazioneDaCorpoCategoria()
        {
            string NomeMetodo = "AggiornaCorpoAssociazioneDaCorpoCategoria";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {                
                // Nothing is synchronised when the association has no row list.
                if (_associazioneTipoDocumento.CorpoAssociazione != null)
                {
                    //per ogni corpo categoria cerco se c'è già, altrimenti lo inserisco
                    foreach (CorpoCategoria c in _corpoCategoria.FindAll(delegate(CorpoCategoria c1) { return c1.Visibile; }))
                    {
                            // Existing rows are matched on category code and field number.
                            CorpoAssCategoriaTipoDocumento assDaImp = _associazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento x)
                            {
                                return ((x.CatCodCategoria == c.CodCategoria) && (x.CatNumCampo == c.NumCampo));
                            });
                            // A visible field with no association row gets a candidate row copied
                            // from its definition.
                            if (assDaImp == null)
                            {
                                // Created with the instance sender so its own messages are routed
                                // here.
                                assDaImp = new CorpoAssCategoriaTipoDocumento(senderPerGestore);
                                assDaImp.CatCampoAggiuntivo = c.CampoAggiuntivo;
                                assDaImp.CatCampoDiSistema = c.CampoDiSistema;
                                assDaImp.CatChiavePrimaria = c.ChiavePrimaria;
                                assDaImp.CatCodCampo = c.CodCampo;
                                assDaImp.CatCodCategoria = c.CodCategoria;
                                assDaImp.CatCodGruppo = c.CodGruppo;
                                assDaImp.CatCodTabella = c.CodTabella;
                                assDaImp.CatDescrizione = c.Descrizione;
                                assDaImp.CatLunghezza = c.Lunghezza;
                                assDaImp.CatMetadato = c.Metadato;
                                assDaImp.CatNascondiAdUtente = c.NascondiAdUtente;
                                assDaImp.CatNome = c.Nome;
                                assDaImp.CatNumCampo = c.NumCampo;
                                assDaImp.CatObbligatorio = c.Obbligatorio;
                                assDaImp.CatPosizione = c.Posizione;
                                assDaImp.CatTipo = c.Tipo;
                                assDaImp.CatUnivoco = c.Univoco;
                                assDaImp.CatValDefault = c.ValDefault;
                                assDaImp.CatVisibile = c.Visibile;

                                // The candidate is kept only when the database already stores a
                                // link for this category and field number.
                                DB.AS_CampiCategorie assCat = DB.AS_CampiCategorie.GetByCategoriaNumCampo(c.CodCategoria, c.NumCampo);
                                if (assCat != null)
                                {
                                    // The association header code serves as the document-type code
                                    // for the lookup.
                                    CorpoTipoDocumento corpoTipoDoc = CorpoTipoDocumento.GetByPk(Convert.ToInt32(_associazioneTipoDocumento.TestaAssociazione.Codice), Convert.ToInt32(assCat.CodCampoTipoDocumento));
                                    if (corpoTipoDoc != null)
                                    {
                                        assDaImp.TPCampoControlloProgrLottoPrecedenti = corpoTipoDoc.CampoControlloProgrLottoPrecedenti;
                                        assDaImp.TPCampoRottura = corpoTipoDoc.CampoRottura;
                                        assDaImp.TPCodCampoTipoDocumento = assCat.CodCampoTipoDocumento;
                                        assDaImp.TPCodiceMetadatoSolrilin = corpoTipoDoc.CodiceMetadatoSolrilin;
                                        assDaImp.TPCodTipoDocumento = corpoTipoDoc.CodTipoDocumento;
                                        assDaImp.TPDataFineValiditaDocumenti = corpoTipoDoc.DataFineValiditaDocumenti;
                                        assDaImp.TPDataInizioValiditaDocumenti = corpoTipoDoc.DataInizioValiditaDocumenti;
                                        assDaImp.TPDescrizione = corpoTipoDoc.Descrizione;
                                        assDaImp.TPLunghezza = corpoTipoDoc.Lunghezza;
                                        assDaImp.TPObbligatorio = corpoTipoDoc.Obbligatorio;
                                        assDaImp.TPProgressivoDataA = corpoTipoDoc.ProgressivoDataA;
                                        assDaImp.TPProgressivoDataDa = corpoTipoDoc.ProgressivoDataDa;
                                        assDaImp.TPProgressivoNumerico = corpoTipoDoc.ProgressivoNumerico;
                                        assDaImp.TPTipo = corpoTipoDoc.Tipo;

                                        // Added only when both the stored link and the
                                        // document-type field exist. Otherwise the candidate is
                                        // dropped.
                                        _associazioneTipoDocumento.CorpoAssociazione.Add(assDaImp);
                                    }
                                }
                            }
                    }

                    // Second pass: rows whose field number no longer exists in the body, visible
                    // or not, are removed.
                    if (_associazioneTipoDocumento.CorpoAssociazione != null)
                    {
                        // Rows are collected first because removing them while iterating
                        // CorpoAssociazione would throw.
                        List <CorpoAssCategoriaTipoDocumento> lstRimuovere = new List<CorpoAssCategoriaTipoDocumento>();
                        foreach (CorpoAssCategoriaTipoDocumento assCorpo in _associazioneTipoDocumento.CorpoAssociazione)
                        {

                            // Only the field number is compared, not the category code.
                            if (_corpoCategoria.Find(delegate(CorpoCategoria c1) { return c1.NumCampo == assCorpo.CatNumCampo; }) == null)
                                lstRimuovere.Add(assCorpo);
                        }

                        // Removal happens after the enumeration has finished.
                        foreach (CorpoAssCategoriaTipoDocumento a in lstRimuovere)
                        {
                            _associazioneTipoDocumento.CorpoAssociazione.Remove(a);
                        }
                            
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// aggiorna   : CB_As_CampiCategorie            - CorpoAssociazione TBase
        /// Ex AssociazioniTBase: CB_As_CampiCategorie - CorpAss  ==  CorpSchCat - CorpBF
        /// </summary>
        /// <returns></returns>
        public bool AggiornaCorpoCategoriaDaCorpoAssociazione()
        {
            string NomeMetodo = "AggiornaCorpoCategoriaDaCorpoAssociazione";
            string errore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //i campi categoria associati diventano obbligatori
                foreach (CorpoCategoria c in this.CorpoCAT)
                {
                    // Every field with an association row matching its category code and number is
                    // marked mandatory.
                    if ((AssociazioneTipoDocumento.CorpoAssociazione != null) && (AssociazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento x) { return (x.CatCodCategoria == c.CodCategoria) && (x.CatNumCampo == c.NumCampo); }) != null))
                    {
                        // Only set to true. Fields that are no longer associated keep whatever
                        // value they had.
                        c.Obbligatorio = true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, errore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        #endregion

        #region metodi di validazione

        /// <summary>
        /// Valida la categoria corrente
        /// </summary>
        /// <returns>true se la validazione ha successo, false altrimenti</returns>
        public bool ValidaDati(ClsStrutture.enumOperazione operazione, bool bypassControlli)
        {
            string NomeMetodo = "ValidaDati";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Header checks run even when bypass is requested. Only the licence check inside
                // them is skipped.
                if (!ValidaTestaCategoria(operazione, bypassControlli))
                    return false;
                // Bypass skips the body, archiving and barcode mapping checks.
                if (!bypassControlli)
                {
                    // Body checks must pass before the association checks, which assume a valid
                    // body.
                    if (!ValidaListaCorpoCategoria(operazione))
                        return false;
                    // On a modification this also changes the association rows in memory
                    // (AggiornaCorpoAssociazioneDaCorpoCategoria).
                    if (!ValidaPerArchiviazioneSostitutiva(operazione))
                        return false;
                    // Barcode mappings are the last check.
                    if (!ValidaMappatureBarcode())
                        return false;
                }
                //creo il progressivo di protocollo se non esiste
                if (TestataCAT.TipoProtocollo != null && !string.IsNullOrEmpty(TestataCAT.TipoProtocollo))
                {

                    // The counter is keyed by the current year as text.
                    string anno = System.DateTime.Now.Year.ToString();
                    // A counter row is created only when none exists for type, series, current
                    // company and year. The insert happens during validation, so it stays even if
                    // the save fails later.
                    if (ClsProtocollo.GetByTipoSerie(TestataCAT.TipoProtocollo, TestataCAT.SerieProtocollo, ClsFramework.CodiceDitta, anno) == null)
                    {
                        ClsProtocollo protocallo = new ClsProtocollo();
                        protocallo.Anno = DateTime.Now.Year;
                        protocallo.Serie = TestataCAT.SerieProtocollo;
                        protocallo.Tipo = TestataCAT.TipoProtocollo;
                        protocallo.Anno = Convert.ToInt16(anno);
                        protocallo.NumeroProtocollo = 0;
                        string errore = "";
                        int iCodice = 0;
                        // The new counter starts at 0.
                        if (!protocallo.Insert(ref errore, ref iCodice))
                        {
                            // An insert failure is reported, but validation still returns true.
                            ClsGestioneMessaggi.GeneraErrore(this, messErrore, errore, ClsStrutture.enumTipoErrore.dataNonValida);
                        }
                    }
                }


                // All checks passed. With bypass this covers only the header checks and the
                // counter step.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        public bool ValidaMappatureBarcode()
        {
            string NomeMetodo = "ValidaMappatureBarcode";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // No mappings means nothing to check.
                if ((_barcodeMappatura != null) && (_barcodeMappatura.Count() > 0))
                {
                    // Despite its name, this flag stays true while every mapping is valid and
                    // turns false on the first invalid one.
                    bool errorePresente = true;
                    foreach (ClsBarcodeMappatura cm in _barcodeMappatura)
                    {
                        // Every mapping is validated, even after a failure, so each one reports
                        // its own messages.
                        if (!ValidaMappatura(cm))
                            errorePresente = false;
                    }

                    // One invalid mapping fails the whole check.
                    if (!errorePresente)
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }
        private bool ValidaMappatura(ClsBarcodeMappatura mappatura)
        {
            string NomeMetodo = "ValidaMappatura";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A header is required before any other check.
                if (mappatura.TestaMappaBarcode == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "La testata della mappatura non può essere nulla.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;

                }
                // The header description must not be null or empty.
                if ((mappatura.TestaMappaBarcode.Descrizione == null) || (mappatura.TestaMappaBarcode.Descrizione.Equals(string.Empty)))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "La testata della mappatura barcode è obbligatoria.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // The category code must be present, though 0 is allowed below.
                if(mappatura.TestaMappaBarcode.CodCategoria==null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il codice categoria per la mappatura deve essere valorizzato quando l'operazione è di modifica.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // Records whether a nonzero category code was not found. That case only suppresses
                // the body-code check below.
                bool bCategoriaNonTrovata = false;
                // Looks up the category header for the mapping's code.
                if (TestaCategoria.GetByPk(Convert.ToInt32(mappatura.TestaMappaBarcode.CodCategoria))==null)
                {
                    // Code 0 raises no message when no header exists for it.
                    if (!(mappatura.TestaMappaBarcode.CodCategoria == 0))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Non è stato trovato il codice categoria per la mappatura corrente.", ClsStrutture.enumTipoErrore.erroreGenerico);
                        bCategoriaNonTrovata = true;
                    }
                }
                // Every body row must carry the header's category code. This is skipped when the
                // category was not found.
                if (!bCategoriaNonTrovata && mappatura.CorpoMappaBarcode != null)
                {                  
                    foreach (CorpoMappaturaBarcode cm in mappatura.CorpoMappaBarcode)
                    {
                        // The first row with a different code fails the mapping.
                        if (!(cm.CodCategoria == mappatura.TestaMappaBarcode.CodCategoria))
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "La categoria all'interno del corpo mappatura barcode deve essere la stessa della testata per tutte le righe del corpo.", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                    }
                }
                // Each body row also runs its own validation, with no category body passed in.
                if (mappatura.CorpoMappaBarcode != null)
                {
                    foreach (CorpoMappaturaBarcode cm in mappatura.CorpoMappaBarcode)
                    {                       
                        // The first failing row stops the checks.
                        if (!cm.Valida(null))
                            return false;
                    }
                }
                if (mappatura.CorpoMappaBarcode != null)
                {
                    // Only non-empty bodies are scanned for duplicates.
                    if ((mappatura.CorpoMappaBarcode != null) && (mappatura.CorpoMappaBarcode.Count != 0))
                    {
                        // Pairwise comparison of every row with every other row.
                        for (int i = 0; i < mappatura.CorpoMappaBarcode.Count; i++)
                        {
                            for (int ii = 0; ii < mappatura.CorpoMappaBarcode.Count; ii++)
                            {
                                if (ii != i)
                                {
                                    // Rows with field code 0 are never counted as duplicates.
                                    if (mappatura.CorpoMappaBarcode[i].CodCampo != 0)
                                    {
                                        // Rows with field codes 4, 7, 4 fail when row 0 is
                                        // compared with row 2.
                                        if (mappatura.CorpoMappaBarcode[i].CodCampo == mappatura.CorpoMappaBarcode[ii].CodCampo)
                                        {
                                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Risulta un campo duplicato nella mappatura barcode", ClsStrutture.enumTipoErrore.erroreGenerico);
                                            return false;
                                        }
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
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Valida la parte per l'archiviazione sostitutiva della categoria
        /// </summary>
        /// <returns></returns>
        private bool ValidaPerArchiviazioneSostitutiva(ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaPerArchiviazioneSostitutiva";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // With no document type (code 0) and no association rows, there is nothing to
                // check.
                if ((_associazioneTipoDocumento.TestaAssociazione.Codice == 0) && (this._associazioneTipoDocumento.CorpoAssociazione == null))
                    return true;
                
                // Only modifications are checked in detail. Inserts pass, and any other operation
                // returns false.
                if (operazione == ClsStrutture.enumOperazione.modifica)
                {
                    // The association rows are first brought in line with the current body.
                    if (!AggiornaCorpoAssociazioneDaCorpoCategoria())
                        return false;
                    //per ogni campo CorpoAss vado a vedere se esiste il corrispondente campo di CorpoBF
                    foreach (CorpoAssCategoriaTipoDocumento a in _associazioneTipoDocumento.CorpoAssociazione)
                    {
                        // The body field is matched by header code, field number and visibility.
                        // Hidden fields are not refreshed.
                        CorpoCategoria corpo = _corpoCategoria.Find(delegate(CorpoCategoria c) { return ((c.CodCategoria == this._testaCategoria.Codice) && (c.NumCampo == a.CatNumCampo) && (c.Visibile == true)); });
                        if (corpo != null)
                        {
                            // Category-side attributes are copied from the current field so the
                            // checks below compare current data.
                            a.CatPosizione = corpo.Posizione;
                            a.CatCodTabella = corpo.CodTabella;
                            a.CatCodCampo = corpo.CodCampo;
                            a.CatCodGruppo = corpo.CodGruppo;
                            a.CatTipo = corpo.Tipo;
                            a.CatLunghezza = corpo.Lunghezza;
                            a.CatTabellaBaseProvenienza = corpo.TabellaBaseProvenienza;
                            a.CatChiavePrimaria = corpo.ChiavePrimaria;
                            a.CatDescrizione = corpo.Descrizione;

                        }

                        // The document-type field is read with the association header code as
                        // document type and the row's document-type field code.
                        CorpoTipoDocumento corpoTipoDoc = CorpoTipoDocumento.GetByPk(Convert.ToInt32(_associazioneTipoDocumento.TestaAssociazione.Codice), Convert.ToInt32(a.TPCodCampoTipoDocumento));
                        if (corpoTipoDoc != null)
                        {
                            // Document-type side attributes used by the type comparison are
                            // refreshed.
                            a.TPTipo = corpoTipoDoc.Tipo;
                            a.TPLunghezza = corpoTipoDoc.Lunghezza;
                            a.TPProgressivoNumerico = corpoTipoDoc.ProgressivoNumerico;
                            a.TPProgressivoDataDa = corpoTipoDoc.ProgressivoDataDa;
                            a.TPProgressivoDataA = corpoTipoDoc.ProgressivoDataA;
                        }

                    }
                    List<CorpoCategoria> lstCorpoCat = _corpoCategoria.FindAll(delegate(CorpoCategoria c1) { return c1.Visibile; });
                    if (lstCorpoCat != null)
                    {
                        foreach (CorpoCategoria corpoCat in lstCorpoCat)
                        {
                            if ((_associazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento c) { return (c.CatCodCategoria == corpoCat.CodCategoria) && (c.CatNumCampo == corpoCat.NumCampo); })) == null)
                            {
                                CorpoAssCategoriaTipoDocumento assDaImp = new CorpoAssCategoriaTipoDocumento(senderPerGestore);
                                assDaImp.CatNumCampo = corpoCat.NumCampo;
                                assDaImp.CatPosizione = corpoCat.Posizione;
                                assDaImp.CatCodTabella = corpoCat.CodTabella;
                                assDaImp.CatCodCampo = corpoCat.CodCampo;
                                assDaImp.CatCodGruppo = corpoCat.CodGruppo;
                                assDaImp.CatTipo = corpoCat.Tipo;
                                assDaImp.CatLunghezza = corpoCat.Lunghezza;
                                assDaImp.CatTabellaBaseProvenienza = corpoCat.TabellaBaseProvenienza;
                                assDaImp.CatChiavePrimaria = corpoCat.ChiavePrimaria;
                                assDaImp.CatDescrizione = corpoCat.Descrizione;

                            }

                        }
                    }
                    // Without a document type only the synchronisation above applies, and the
                    // result is true.
                    if (_associazioneTipoDocumento.TestaAssociazione.Codice == 0)
                        return true;

                    // Document-type header for the association.
                    TestaTipoDocumento t=TestaTipoDocumento.GetByPk(_associazioneTipoDocumento.TestaAssociazione.Codice);
                    // A document type that allows progressive checks requires an existing grouping
                    // class.
                    if ((t!=null) && (t.AmmetteControlloProgressivi))
                    {
                        // Fails when a grouping class is set but its code no longer exists.
                        if ((_associazioneTipoDocumento.ClasseRaggruppamento != null) && (ClsClassiRaggruppamento.GetByPk(_associazioneTipoDocumento.ClasseRaggruppamento.Codice) == null))
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                                "- E' obbligatorio scegliere una classe di raggruppamento per la categoria attuale; se la si è già scelta è probabile che non sia più esistente", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                    }

                    //1. Verifico i collegamenti esistenti tra la categoria e la tipologia di documento
                    string stringCampiNonEsistenti = string.Empty;
                    // Check 1: every association row must still point to an existing document-type
                    // field.
                    foreach (CorpoAssCategoriaTipoDocumento assCorpo in _associazioneTipoDocumento.CorpoAssociazione)
                    {
                        // The lookup uses the row's own document-type code and field code.
                        if (CorpoTipoDocumento.GetByPk(Convert.ToInt32(assCorpo.TPCodTipoDocumento), Convert.ToInt32(assCorpo.TPCodCampoTipoDocumento)) == null)
                            stringCampiNonEsistenti += assCorpo.TPDescrizione;
                    }
                    // Descriptions are joined without separators, and any of them fails the check.
                    if (!stringCampiNonEsistenti.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                            "- I seguenti campi della categoria sono associati a campi della tipologia documento che non sono più esistenti: " + stringCampiNonEsistenti, ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }

                    //2. Campi rilevati nella categoria, associati a quelli del documento
                    string compColonneCatCampiTD = string.Empty;
                    string compTipoCatCampiTD = string.Empty;

                    // Check 2: each associated category field must be compatible in type and
                    // length with its document-type field.
                    foreach (CorpoAssCategoriaTipoDocumento assCorpo in _associazioneTipoDocumento.CorpoAssociazione)
                    {
                        // The comparison's detail text is not used. Only the field description is
                        // collected.
                        if (!Utility.ClsUtilityCompareCampi.ConfrontaCampiTipo(assCorpo.CatDescrizione, assCorpo.CatTipo, assCorpo.CatLunghezza, assCorpo.TPTipo, assCorpo.TPLunghezza,
                            out compTipoCatCampiTD))
                            compColonneCatCampiTD += assCorpo.CatDescrizione;
                    }

                    if (!compColonneCatCampiTD.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                            "- I seguenti campi della categoria sono associati a campi della tipologia documento ma non hanno coerenza nel tipo di dati oppure hanno tipo di dati con lunghezza maggiore di quella del campo associato:" +
                            compColonneCatCampiTD, ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }

                    //3. Check di campi rilevati di tipologia documento che non vengono associati ad una categoria
                    string colonneTipoDocuCheNonSonoStateAssociate = string.Empty;
                    // Check 3: document-type fields with no association row.
                    foreach (CorpoTipoDocumento tipodoc in CorpoTipoDocumento.GetByCodTipoDocumento(_associazioneTipoDocumento.TestaAssociazione.Codice))
                    {
                        // Matched on document-type code and field code.
                        if (_associazioneTipoDocumento.CorpoAssociazione.Find(delegate(CorpoAssCategoriaTipoDocumento c) { return ((c.TPCodTipoDocumento == tipodoc.CodTipoDocumento) && (c.TPCodCampoTipoDocumento == tipodoc.CodCampo)); }) == null)
                        {
                            colonneTipoDocuCheNonSonoStateAssociate += " Campo: " + tipodoc.Descrizione + " Tipo: " + tipodoc.Tipo;
                            // For type "A" the length is added to the message text.
                            if (tipodoc.Tipo == "A")
                                colonneTipoDocuCheNonSonoStateAssociate += ", Lunghezza: " + tipodoc.Lunghezza;
                        }
                    }
                    // Only a message. Missing associations do not fail the validation.
                    if (!colonneTipoDocuCheNonSonoStateAssociate.Equals(string.Empty))
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                            "- I seguenti campi della tipologia documento non sono stati associati: " + colonneTipoDocuCheNonSonoStateAssociate, ClsStrutture.enumTipoErrore.erroreGenerico);

                    // Modification checks passed, and possibly a warning about unassociated fields
                    // was raised.
                    return true;
                }
                else if (operazione == ClsStrutture.enumOperazione.aggiungi)
                    return true;
                // Reached for operations other than insert and modify.
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Controlla se il nome categoria è duplicato
        /// </summary>
        /// <param name="descrizioneTabella">descrizione da controllare</param>
        /// <returns>true se il nome è duplicato, false altrimenti</returns>
        private bool IsNomeCategoriaDuplicato(string descrizioneTabella)
        {
            string NomeMetodo = "IsNomeCategoriaDuplicato";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Compared against the database by description.
                if (DB.TestataProspettiva.GetByDescrizione(descrizioneTabella) != null)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                // An exception counts as not duplicated, so validation would continue.
                return false;
            }
        }

        /// <summary>
        /// Valida la testata della categoria
        /// </summary>
        /// <returns>true se corretta, false altrimenti</returns>
        private bool ValidaTestaCategoria(ClsStrutture.enumOperazione operazione, bool bypassControlli)
        {
            string NomeMetodo = "ValidaTestaCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null header fails before any other header check.
                if (_testaCategoria == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "La testata non può essere nulla.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // The description is mandatory. It also names the dynamic table in
                // GetDocumentiCategoria.
                if ((_testaCategoria.Descrizione == null) || (_testaCategoria.Descrizione.Equals(string.Empty)))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome della categoria è un dato obbligatorio.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                if (_testaCategoria.Descrizione.Contains("_tempkkk"))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome Categoria non può contenere la stringa _Temp", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // A dot is not allowed in the category name.
                if (_testaCategoria.Descrizione.Contains("."))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome Categoria non può contenere il carattere . (punto)", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // A colon is not allowed in the category name.
                if (_testaCategoria.Descrizione.Contains(":"))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome Categoria non può contenere il carattere : (due punti )", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // Further character checks valid for file names. The method raises its own
                // message.
                if (!ClsFramework.ValiditaCaratteriCampoAmmessiPerNomeFile(_testaCategoria.Descrizione, "Nome Categoria"))
                    return false;

                //Gestione del nome categoria duplicato
                if (operazione == ClsStrutture.enumOperazione.aggiungi && IsNomeCategoriaDuplicato(_testaCategoria.Descrizione))
                {
                    // Duplicate names are checked only on insert, so a modification keeps its own
                    // name.
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nome categoria duplicato.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // Revisions cannot be enabled while any FE document type references this category
                // code.
                if (_testaCategoria.Versioning)
                {
                    // Scans all FE document types in memory.
                    foreach (DB.FE_TipoDocumento tipo in DB.FE_TipoDocumento.GetAllCollection())
                    {
                        // Compared against the header code. The first match fails the check.
                        if (tipo.CodiceCategoria == _testaCategoria.Codice)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Impossibile settare revisioni automatiche in tipi documenti fatturazione elettonica", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                    }
                }
                // The protocol licence check is skipped with bypass.
                if (!bypassControlli)
                {
                    if ((_testaCategoria.TipoProtocollo != null) && (_testaCategoria.TipoProtocollo != string.Empty))
                    {
                        // A protocol type can be set only when the protocol module is licensed.
                        // The message is raised with the instance as sender and an empty context.
                        if (!new ClsSecurity(this).IsModuloPresenteSuLic(ClsStrutture.enumModuli.Protocollo))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", "Non è possibile attivare il protocollo. Modulo non presente in licenza.", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }


                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }

        }

        /// <summary>
        /// Valida la lista del corpo Categoria
        /// </summary>
        /// <param name="operazione">Il tipo di operazione</param>
        /// <returns>true se la validazione ha successo, false altrimenti</returns>
        private bool ValidaListaCorpoCategoria(ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaListaCorpoTabellaBase";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            string erroreGenerico = string.Empty;
            // A null body fails before anything else.
            if (_corpoCategoria == null)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il corpo categoria non può essere nullo.", ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
            // At least one field must exist. System fields do not count here because they are
            // added after validation.
            if (_corpoCategoria.Count() < 1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nel corpo categoria deve esistere almeno un record.", ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }

            // Distinct (table, group) pairs used by the body, collected for the key check below.
            List<ClsStrutture.clsGruppoTabella> uniciGruppoTabella = new List<ClsStrutture.clsGruppoTabella>();
            // First pass: every field that references a base table must point to an existing table
            // and carry a group.
            foreach (CorpoCategoria c in _corpoCategoria)
            {
                // A null table code passes this test and is stopped by the null test below.
                if (c.CodTabella != 0)
                {
                    // Fields with no table code are user-defined or system fields and are skipped.
                    if (c.CodTabella != null)
                    {
                        // The referenced base table must exist in the database.
                        if (TestaTabellaBase.GetByPk(c.CodTabella) != null)//se il campo di categoria viene preso da una tabella base
                        {
                            // A group code is required for fields taken from a base table.
                            if (c.CodGruppo != null)
                            {
                                ClsStrutture.clsGruppoTabella gruppo = new ClsStrutture.clsGruppoTabella();
                                gruppo.CodGruppo = Convert.ToInt32(c.CodGruppo);
                                gruppo.CodTabella = Convert.ToInt32(c.CodTabella);
                                // Each pair is added once.
                                if (!uniciGruppoTabella.Contains(gruppo))
                                    uniciGruppoTabella.Add(gruppo);
                            }
                            else
                            {
                                // A base-table field without a group fails validation.
                                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il codice gruppo deve essere valorizzato quando il campo categorie è associato ad una tabella di base.", ClsStrutture.enumTipoErrore.erroreGenerico);
                                return false;
                            }
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "La tabella di base con il codice :" + c.CodTabella + " non esiste nel database.", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                    }
                }
            }
            // Second pass: each pair must contain valid field codes and at least one primary-key
            // field.
            foreach (ClsStrutture.clsGruppoTabella gruppo in uniciGruppoTabella)
            {
                // Reset for each (table, group) pair.
                bool chiavePrimariaPresente = false;
                foreach (CorpoCategoria c in _corpoCategoria)
                {
                    // Fields are matched on table code only, across all groups of that table.
                    if (c.CodTabella == gruppo.CodTabella)
                    {
                        // A base-table field must reference a real field code.
                        if (c.CodCampo == null || c.CodCampo == 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il codice campo per la tabella con codice:" + c.CodTabella + "è nullo o 0.", ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }
                        else
                        {
                            // The base field must exist in that table.
                            if (CorpoTabellaBase.GetByPK(Convert.ToInt32(c.CodTabella), Convert.ToInt32(c.CodCampo)) != null)
                            {
                                // One key field is enough for the pair.
                                if (c.ChiavePrimaria)
                                    chiavePrimariaPresente = true;
                            }
                            else
                            {
                                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il codice campo: " + c.CodCampo + "per la tabella base Codice:" + c.CodTabella + " non esiste.", ClsStrutture.enumTipoErrore.erroreGenerico);
                                return false;
                            }
                        }
                    }
                }
                // A pair without a key field fails.
                if (!chiavePrimariaPresente)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nella categoria " + _testaCategoria.Descrizione + " per il gruppo " + gruppo.CodGruppo + " non è stato inserito il campo chiave primaria della tabella di base con codice " + gruppo.CodTabella + ".", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
            }

            // Collects descriptions used by more than one field.
            string stringaNomiInDuplicato = string.Empty;
            foreach (CorpoCategoria c in _corpoCategoria)
            {
                // Each duplicate appears once per occurrence. Two fields described "Data" give "
                // Data  Data ".
                if (this._corpoCategoria.FindAll(delegate(CorpoCategoria cat) { return cat.Descrizione == c.Descrizione; }).Count > 1)
                    stringaNomiInDuplicato += " " + c.Descrizione + " ";
            }
            // Any duplicate description fails validation.
            if (!stringaNomiInDuplicato.Equals(string.Empty))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore,
                    "Nella Categoria " + this._testaCategoria.Descrizione + " ci sono alcuni campi con lo stesso nome:" + stringaNomiInDuplicato, ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }

            // Third pass: checks on each field and its name.
            foreach (CorpoCategoria c in _corpoCategoria)
            {
                // The field gets this instance's sender so its own validation messages go to the
                // same handler.
                c.senderPerGestore = this.senderPerGestore;
                // The field's own rules, which report through that sender.
                if (!c.ValidaRigaCorpoCategoria(out erroreGenerico))
                    return false;
                // Names, unlike descriptions, are checked with IsNomeCampoCategoriaUnivoco, which
                // counts occurrences of this name in the body.
                if (!IsNomeCampoCategoriaUnivoco(c.Nome))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome campo :" + c.Nome + ", non è univoco all'interno della lista dei campi.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // Characters allowed in field names are checked by the field itself.
                if (!c.ValidaNomeCampo())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Il nome campo :" + c.Nome + ", contiene caratteri non ammessi.", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // Names used by system fields are reserved on insert. On modification these fields
                // already exist as system fields.
                if (operazione == ClsStrutture.enumOperazione.aggiungi)
                {
                    // Case-sensitive comparisons against the reserved names.
                    if (c.Nome.Equals("PathFile"))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nessun Campo può avere come nome PathFile", ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }
                    if (c.Nome.Equals("CodiceDitta"))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nessun Campo può avere come nome CodiceDitta", ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }
                    if (c.Nome.Equals("Importato"))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, "Nessun Campo può avere come nome Importato", ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Controlla se una categoria esiste.
        /// </summary>
        /// <param name="codiceCategoria">codice da controllare</param>
        /// <returns>true se la categoria esiste, false altrimenti</returns>
        public static bool checkEsistenzaCategoria(int codiceCategoria)
        {
            try
            {
                // True only when a header with this code exists.
                if (DB.TestataProspettiva.GetByPk(codiceCategoria) != null)
                    return true;
                return false;

            }
            catch
            {
                // Any exception counts as not existing, and no message is raised.
                return false;
            }
        }

        /// <summary>
        /// Estrae il nome della categoria a partire dal codice.
        /// </summary>
        /// <param name="codiceCategoria">il codice della categoria</param>
        /// <returns>Il nome della categoria</returns>
        public static string TrovaNomeCategoria(int codiceCategoria)
        {
            string NomeMetodo = "TrovaNomeCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Looked up by primary key.
                DB.TestataProspettiva cat = DB.TestataProspettiva.GetByPk(codiceCategoria);
                if (cat != null)
                    return cat.Descrizione;
                // An unknown code gives an empty string, not null.
                return string.Empty;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return string.Empty;
            }
        }

        /// <summary>
        /// Controlla che il nome inserito nel campo sia unico all'interno dell'elenco dei campi.
        /// </summary>
        /// <param name="nomeCampo">il nome del campo da verificare</param>
        /// <returns>true se il nome è univoco, false altrimenti</returns>
        public bool IsNomeCampoCategoriaUnivoco(string nomeCampo)
        {
            string NomeMetodo = "IsNomeCampoCategoriaUnivoco";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            // Counts how often the name occurs in the body.
            int numero = 0;
            try
            {
                // The checked field is normally in the body itself, so one occurrence is expected.
                foreach (CorpoCategoria c in _corpoCategoria)
                {
                    if (c.Nome.Equals(nomeCampo))
                        numero++;
                }
                // More than one occurrence means a duplicate. A name not present at all counts as
                // unique.
                if (numero > 1)
                    return false;
                return true;


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Estrae per intero una singola categoria, testata, corpo e classi di utilità, con riferimento alla categoria passata in input
        /// </summary>
        /// <param name="CodCategoria">il codice della categoria da estrarre</param>
        /// <returns></returns>
        public bool ValorizzaClasseCategoriaByCodice(int CodCategoria)
        {
            NomeMetodo = "ValorizzaClasseCategoriaByCodice";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The header is reset before the code check, so the previous header is lost even
                // when the load fails.
                TestataCAT = new TestaCategoria(senderPerGestore);
                // Code 0 is rejected with a message.
                if (CodCategoria == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "Codice categoria nullo. Selezionare una categoria esistente.", ClsStrutture.enumTipoErrore.dataNonValida);
                    return false;
                }
                // The header is replaced with the database record.
                TestataCAT = TestaCategoria.GetByPk(CodCategoria);
                // An unknown code leaves the header null and returns false.
                if (TestataCAT == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "Codice categoria non valido.", ClsStrutture.enumTipoErrore.dataNonValida);
                    return false;
                }
                // Null when the database returns no collection. Empty when the category has no
                // fields.
                CorpoCAT = GetByCodice(CodCategoria);
                // Rights are reloaded for the real category code, replacing those loaded with code
                // 0 in the constructor.
                DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "C", CodCategoria);
                DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("C", CodCategoria);
                RegolaNomeFile = ClsRegolaNomeFile.GetRegolaFile(CodCategoria);
                UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(CodCategoria);
                // A fresh association object is created and then filled from the database.
                AssociazioneTipoDocumento = new ClsAssCategoriaTipoDocumento(senderPerGestore);
                // Fills the association header and rows for this category.
                AssociazioneTipoDocumento.ValorizzaClasseAssCategoriaTipoDocumentoByCodice(CodCategoria);
                // Barcode mappings of this category.
                BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(CodCategoria);
                
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }

        }

        /// <summary>
        /// Estrae il corpo della categoria a partire dal codice della categoria
        /// </summary>
        /// <param name="CodCategoria">codice della categoria</param>
        /// <returns>corpo della categoria</returns>
        public List<CorpoCategoria> GetByCodice(Object CodCategoria)
        {
            string errore = "GetByCodice";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            try
            {
                // Fields stored for the category code, in the order the DB layer returns them.
                DB.StrutturaProspettive_Collection corpoDB = DB.StrutturaProspettive.GetByCodice(CodCategoria);
                List<CorpoCategoria> corpoBF = new List<CorpoCategoria>();
                // One CorpoCategoria per database row.
                if (corpoDB != null)
                {
                    foreach (DB.StrutturaProspettive s in corpoDB)
                    {
                        corpoBF.Add(GetCorpoBF(s));
                    }
                    // May be empty.
                    return corpoBF;
                }
                // Null, rather than empty, when no collection is returned.
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Estrae un corpo categoria, per codice categoria e numero  campo
        /// </summary>
        /// <param name="CodCategoria">codice della categoria</param>
        /// <param name="NumCampo">numero campo</param>
        /// <returns></returns>
        public static CorpoCategoria GetByCodiceSchedaNumCampo(Object CodCategoria, Object NumCampo)
        {
            string errore = "GetByCodice";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            try
            {
                // Looks up one field by category code and field number.
                DB.StrutturaProspettive corpoDB = DB.StrutturaProspettive.GetByCodiceSchedaNumCampo(CodCategoria, NumCampo);

                if (corpoDB != null)
                {
                    return GetCorpoBF(corpoDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                // Static method, so errors are raised with a null sender.
                ClsGestioneMessaggi.GeneraErrore(null, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Converte una struttura prospettiva dall'oggetto del DB all'oggetto della DLL
        /// </summary>
        /// <param name="t">Oggetto sorgente</param>
        /// <returns>Oggetto destinazione</returns>
        private static CorpoCategoria GetCorpoBF(DB.StrutturaProspettive t)
        {
            string errore = "GetStrutturaProspettiveByDB";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            try
            {
                // A null input returns null.
                if (t != null)
                {
                    CorpoCategoria corpo = new CorpoCategoria(null);
                    // "S"/"N" text becomes booleans. Any value other than "S" is false.
                    corpo.CampoAggiuntivo = (t.CampoAggiuntivo == "S") ? true : false;
                    corpo.CampoDiSistema = (t.CampoDiSistema == "S") ? true : false;
                    corpo.NascondiAdUtente = (t.NascondiAdUtente == "S") ? true : false;
                    corpo.ChiavePrimaria = (t.ChiavePrimaria == "S") ? true : false;
                    corpo.CodCampo = t.CodCampo;
                    // The CodScheda column maps back to the category code.
                    corpo.CodCategoria = t.CodScheda;
                    corpo.CodGruppo = t.CodGruppo;
                    corpo.CodTabella = t.CodTabella;
                    corpo.Descrizione = t.Descrizione;
                    corpo.Lunghezza = t.Lunghezza;
                    corpo.Metadato = t.Metadato;
                    corpo.Nome = t.Nome;
                    corpo.NumCampo = t.NumCampo;
                    corpo.Obbligatorio = (t.Obbligatorio == "S") ? true : false;
                    corpo.Posizione = t.Posizione;
                    corpo.Tipo = t.Tipo;
                    corpo.Univoco = (t.Univoco == "S") ? true : false;
                    corpo.Visibile = (t.Visibile == "S") ? true : false;
                    // A stored default that is invalid for the field type is replaced by that
                    // type's default.
                    if (Utility.Tipo.ValidaDefaultTipo(t.Tipo, t.ValDefault))
                        corpo.ValDefault = t.ValDefault;
                    else
                        corpo.ValDefault = Utility.Tipo.GetValDefaultByTipo(t.Tipo);
                    return corpo;
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Estrae la lista delle categorie con ordinamento per colonna
        /// </summary>
        /// <param name="strNomeColonna">la colonna per cui ordinare</param>
        /// <returns>la lista delle categorie ordinate per la colonna specificata</returns>
        public static List<TestaCategoria> GetTestateOrderBy(string strNomeColonna)
        {
            string errore = "GetTestateOrderBy";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            List<TestaCategoria> lstTabellaProspettiche = new List<TestaCategoria>();

            try
            {
                // An empty column name raises a message and returns an empty list.
                if (strNomeColonna == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, clsErrori.enumTipoErrore.tabellaBaseEmpty, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                }
                else
                {
                    // Headers sorted by the given column, each converted to a TestaCategoria.
                    foreach (DB.TestataProspettiva t in DB.TestataProspettiva.GetAllCollection_Ord(strNomeColonna))
                    {
                        DB.AS_Categorie categoria = DB.AS_Categorie.GetByPk(t.Codice);
                        lstTabellaProspettiche.Add(GetTabelleGestitiByDB(t, categoria));
                    }
                }
            }
            catch (Exception ex)
            {
                // After an exception the result is null, not a partial list.
                lstTabellaProspettiche = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
            }
            return lstTabellaProspettiche;
        }

        /// <summary>
        /// Estrae la lista delle categorie con ordinamento per colonna, dove versioning=N
        /// </summary>
        /// <param name="strNomeColonna">la colonna per cui ordinare</param>
        /// <returns>la lista delle categorie ordinate per la colonna specificata</returns>
        public static List<TestaCategoria> GetTestateNoVersioningOrderBy(string strNomeColonna)
        {
            string errore = "GetTestateOrderBy";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            List<TestaCategoria> lstTabellaProspettiche = new List<TestaCategoria>();

            try
            {
                if (strNomeColonna == string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, clsErrori.enumTipoErrore.tabellaBaseEmpty, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                }
                else
                {
                    foreach (DB.TestataProspettiva t in DB.TestataProspettiva.GetAllCollection_Ord(strNomeColonna))
                    {
                        // Only headers whose Versioning column is "N" are kept.
                        if (t.Versioning == "N")
                        {
                            DB.AS_Categorie categoria = DB.AS_Categorie.GetByPk(t.Codice);
                            lstTabellaProspettiche.Add(GetTabelleGestitiByDB(t, categoria));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                lstTabellaProspettiche = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
            }
            return lstTabellaProspettiche;
        }

        /// <summary>
        /// restituisce se l'utente connesso può fare copia dei file per la categoria corrente , almeno uno di modifica
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <returns></returns>
        public static bool GetCategoriaPErmessiCopiaFile(int codCategoria)
        {
            //se la ditta è admin passa automaticamente
            if (ClsFramework.IsAmministratore)
                return true;
            //cerco le categorie associate ad utente e solo in cui abbia accesso
            List<int> codCatAssociate = DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, false, true);
            // Non-administrators need the category in the list of categories associated with their
            // login and company.
            if (codCatAssociate != null)
            {
                if (codCatAssociate.Contains(codCategoria))
                    return true;
                else
                    return false;
            }
            else return false;

        }

        /// <summary>
        /// Estrae le categorie visibili in base alle assegnazioni di quella ditta e quel utente
        /// </summary>
        /// <param name="strNomeColonna">la colonna su cui effettuare l'ordinamento</param>
        /// <param name="bscrittura">se effettuare il filtro sui diritti in scrittura, false considera i diritti in lettura</param>
        /// <param name="codCategoria">il codice della categoria</param>
        /// <returns></returns>
        public static List<TestaCategoria> GetTestateVisibiliOrderBy(string strNomeColonna, bool bscrittura = true, int? codCategoria = null)
        {
            string errore = "GetTestateOrderBy";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, errore);
            List<TestaCategoria> lstTabellaProspettiche = new List<TestaCategoria>();
            List<TestaCategoria> lstTabProsFinali = new List<TestaCategoria>();

            // All headers, sorted, before filtering by company or user.
            lstTabellaProspettiche = GetTestateOrderBy(strNomeColonna);

            // Administrators are filtered by company associations. Other users are filtered by
            // their own associations.
            if (ClsFramework.IsAmministratore)
            {
                if (lstTabellaProspettiche != null)
                {
                    // Category codes associated with the current company, for write or read
                    // access.
                    List<int> codiciCategorieAssDitta = DB.TestataProspettiva.GetCategorieAssociateADitta(ClsFramework.CodiceDitta, bscrittura);
                    if (codiciCategorieAssDitta != null)
                    {
                        foreach (TestaCategoria t in lstTabellaProspettiche)
                        {
                            // Compares Codice.Value, so the headers must carry a code.
                            if (codiciCategorieAssDitta.Contains(t.Codice.Value))
                            {
                                lstTabProsFinali.Add(t);
                            }
                        }
                        return lstTabProsFinali;
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, clsErrori.enumTipoErrore.recordTabellaProspettivaEmpty, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                    }
                }
                // An empty list when nothing matched or no headers were found.
                return lstTabProsFinali;
            }
            else
            {
                try
                {
                    // A code of 0 is normalised to null before being passed to the DB layer.
                    if (codCategoria != null)
                    {
                        // Zero is passed on as no code.
                        if (codCategoria.Value == 0)
                            codCategoria = null;
                    }


                    if (lstTabellaProspettiche != null)
                    {
                        // Category codes associated with the current login and company, for write
                        // or read access.
                        List<int> codiciCategorieAssUtente = DB.TestataProspettiva.GetCategorieAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, codCategoria, bscrittura);
                        if (codiciCategorieAssUtente != null)
                        {
                            foreach (TestaCategoria t in lstTabellaProspettiche)
                            {
                                if (codiciCategorieAssUtente.Contains(t.Codice.Value))
                                {
                                    lstTabProsFinali.Add(t);
                                }
                            }
                        }
                        else
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, clsErrori.enumTipoErrore.recordTabellaProspettivaUtenteEmpty, ClsStrutture.enumTipoErrore.dataNonValida, new string[0]);
                    }
                    return lstTabProsFinali;
                }
                catch (Exception)
                {
                    // Any exception returns whatever was collected so far.
                    return lstTabProsFinali;
                }
            }
        }
        /// <summary>
        /// Controlla se una categoria esiste
        /// </summary>
        /// <param name="descrizioneCategoria">la descrizione della categoria</param>
        /// <returns>true se la categoria esiste, false altrimenti</returns>
        private bool EsisteCategoria(string descrizioneCategoria)
        {
            string NomeMetodo = "EsisteCategoria";
            string messErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null or blank description never matches.
                if ((descrizioneCategoria == null) || (descrizioneCategoria.Trim().Equals(string.Empty)))
                    return false;

                // Compared by description.
                if (DB.TestataProspettiva.GetByDescrizione(descrizioneCategoria) == null)
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Sviluppa l'oggetto testataProspettiva per il DB
        /// </summary>
        /// <param name="operazione">l'operazione da eseguire</param>
        /// <returns></returns>
        private DB.TestataProspettiva GetTestataDB(ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "GetTestataDB";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Inserts build a new header. Deletions load it. Modifications load it and
                // overwrite its values.
                if (operazione == ClsStrutture.enumOperazione.aggiungi)
                {
                    // An existing description blocks the insert, and null is returned.
                    if (EsisteCategoria(_testaCategoria.Descrizione))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "La categoria " + this.TestataCAT.Descrizione + "esiste già nel db.", ClsStrutture.enumTipoErrore.erroreGenerico);
                        return null;
                    }
                    // The new code is taken from GetProgressivo, and later conversions use it.
                    DB.TestataProspettiva testataProspettiva = new DB.TestataProspettiva()
                    {
                        CartellaCorrente = _testaCategoria.CartellaCorrente,
                        Codice = DB.TestataProspettiva.GetProgressivo(),
                        Descrizione = _testaCategoria.Descrizione,
                        ProgressivoFile= _testaCategoria.ProgressivoFile
                    };
                    // Booleans are stored as "S"/"N".
                    testataProspettiva.Versioning = _testaCategoria.Versioning ? "S" : "N";
                    testataProspettiva.SerieProtocollo = _testaCategoria.SerieProtocollo;
                    testataProspettiva.TipoProtocollo = _testaCategoria.TipoProtocollo;
                    testataProspettiva.AmmettiCambioProtocollo = _testaCategoria.AmmettiCambioProtocollo ? "S" : "N";
                    testataProspettiva.NumeroMesiValiditaDocumenti = _testaCategoria.NumeroMesiValiditaDocumenti;
                    testataProspettiva.DocumentiCriptati = _testaCategoria.DocumentiCriptati ? "S" : "N";
                    return testataProspettiva;
                }
                else if (operazione == ClsStrutture.enumOperazione.elimina)
                {
                    // Deletion uses the stored header as it is.
                    return DB.TestataProspettiva.GetByPk(_testaCategoria.Codice);
                }
                else if (operazione == ClsStrutture.enumOperazione.modifica)
                {
                    // Loaded by code. A missing row throws on the first assignment, and the catch
                    // returns null.
                    DB.TestataProspettiva testata = DB.TestataProspettiva.GetByPk(_testaCategoria.Codice);
                    testata.CartellaCorrente = _testaCategoria.CartellaCorrente;
                    testata.Codice = _testaCategoria.Codice;
                    testata.Descrizione = _testaCategoria.Descrizione;
                    testata.ProgressivoFile= _testaCategoria.ProgressivoFile;
                    testata.Versioning = _testaCategoria.Versioning ? "S" : "N";
                    testata.SerieProtocollo = _testaCategoria.SerieProtocollo;
                    testata.TipoProtocollo = _testaCategoria.TipoProtocollo;
                    testata.AmmettiCambioProtocollo = _testaCategoria.AmmettiCambioProtocollo ? "S" : "N";
                    testata.NumeroMesiValiditaDocumenti = _testaCategoria.NumeroMesiValiditaDocumenti;
                    testata.DocumentiCriptati = _testaCategoria.DocumentiCriptati ? "S" : "N";
                    return testata;
                }
                // Any other operation gives null.
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return null;
            }
        }

        /// <summary>
        /// Estrae la testata di categoria a partire da un oggetto DB
        /// </summary>
        /// <param name="test">l'oggetto testataProspettive</param>
        /// <param name="associazioneCat">l'oggetto associazione della categoria</param>
        /// <returns>la testata della categoria</returns>
        public static TestaCategoria GetTabelleGestitiByDB(DB.TestataProspettiva test, DB.AS_Categorie associazioneCat)
        {
            string NomeMetodo = "GetTabelleGestitiByDB";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                TestaCategoria categoria = new TestaCategoria(null);
                categoria.CartellaCorrente = test.CartellaCorrente;
                categoria.Codice = test.Codice;
                categoria.Descrizione = test.Descrizione;
                categoria.ProgressivoFile = test.ProgressivoFile;
                // "S" means true.
                categoria.Versioning = (test.Versioning == "S") ? true : false;
                categoria.SerieProtocollo = test.SerieProtocollo;
                categoria.TipoProtocollo = test.TipoProtocollo;
                categoria.AmmettiCambioProtocollo = (test.AmmettiCambioProtocollo == "S") ? true : false;
                // The number of months is copied only when present.
                if (test.NumeroMesiValiditaDocumenti != null)
                    categoria.NumeroMesiValiditaDocumenti = test.NumeroMesiValiditaDocumenti.Value;
                categoria.DocumentiCriptati = (test.DocumentiCriptati == "S") ? true : false;
                return categoria;
            }
            catch (Exception ex)
            {
                TestaCategoria categoria = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return categoria;
            }
        }

        /// <summary>
        /// Controlla se la categoria può essere eliminata
        /// </summary>
        /// <param name="bCancellareLottiAperti">controllo se presente per lotti aperti</param>
        /// <param name="bCancellaCatPerArchiviazioneBarcodeGenerici">controllo se la categoria corrente viene utilizzata per acquisiszione barcode standard</param>
        /// <param name="bCancellaRecordCategoria">controllo se la categoria corrente possiede record</param>
        /// <param name="pathBase">percorso base di destinazione</param>
        /// <returns>true se la categoria può essere eliminata, false altrimenti</returns>
        public bool ValidaEliminazioneCategoria(bool bCancellareLottiAperti, bool bCancellaCatPerArchiviazioneBarcodeGenerici,
            bool bCancellaRecordCategoria, out string pathBase)
        {
            /* - Controlla se la categoria passata come CORRENTE esiste a db
             * - Controlla se la categoria presenta almeno una riga nel corpo
             * - Controlla se la categoria è associata ad un qualche record di lotto con stato chiuso o firmato
             * - Controlla se la categoria è associata ad un qualche record di lotto con stato aperto
             * - Controlla se la categoria è utilizzata nella procedura di archiviazione barcode standard
             */

            string NomeMetodo = "ValidaEliminazioneCategoria";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            // Empty unless the base folder lookup at the end succeeds.
            pathBase = string.Empty;

            try
            {
                // The category is found by description, not by code.
                DB.TestataProspettiva testataProspettiva = DB.TestataProspettiva.GetByDescrizione(TestataCAT.Descrizione);
                if (testataProspettiva == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "Errore: Categoria non trovata nel db!", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // The stored category must have at least one field.
                DB.StrutturaProspettive_Collection ProspCollection = DB.StrutturaProspettive.GetByCodice(testataProspettiva.Codice);
                if (ProspCollection == null || ProspCollection.Count <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "Il corpo della categoria è nullo / Non esistono righe nel corpo della categoria", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                //controlli di verifica pr la categoria
                if (CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.chiuso, ClsFramework.CodiceDitta) ||
                    CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.firmato, ClsFramework.CodiceDitta))
                {
                    // Records in closed or signed lots always block deletion.
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "Non è possibile cancellare la categoria in quanto possiede dei record associati a lotti chiusi e/o firmati", ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }
                // Records in open lots block deletion unless the caller allows it.
                if (CategoriaPossiedeRecordInLottiConStato(Convert.ToInt32(TestataCAT.Codice), ClsStrutture.enumStatoLotto.aperto, ClsFramework.CodiceDitta) && !bCancellareLottiAperti)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "ATTENZIONE: la categoria che si intende cancellare possiede dei record collegati a lotti aperti.", ClsStrutture.enumTipoErrore.dataNonValida);
                    return false;
                }

                // The generic barcode check applies only when the barcode archiving module is
                // licensed.
                if (new ClsSecurity(senderPerGestore).IsModuloPresenteSuLic(ClsStrutture.enumModuli.ArchiviazioneBarcode))
                {
                    // Use in barcode archiving blocks deletion unless the caller allows it.
                    if (IsCategoriaPerArchiviazioneBarcodeGenerici() && !bCancellaCatPerArchiviazioneBarcodeGenerici)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "ATTENZIONE: la categoria che si intende cancellare ha è utilizzata per archiviazione dei barcode generici",
                            ClsStrutture.enumTipoErrore.dataNonValida);
                        return false;
                    }
                }

                // Existing records block deletion unless the caller allows them to be removed.
                if (GetNumRecordCategoria(TestataCAT.Descrizione) > 0 && !bCancellaRecordCategoria)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, "ATTENZIONE: la categoria che si intende cancellare possiede dei record e non è possibile cancellare automaticamente tali record.", ClsStrutture.enumTipoErrore.dataNonValida);
                    return false;
                }

                // Sets pathBase. Without a base folder, deletion is refused.
                if (!GestoreFiles.ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out pathBase))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore,
                        "ATTENZIONE: non è stata impostata la cartella base per i file indicizzati e, quindi, non sarà possibile indicizzare, ricercare o effettuare altre operazioni con le categorie." + Environment.NewLine + "Contattare l'amministratore!",
                        ClsStrutture.enumTipoErrore.erroreGenerico);
                    return false;
                }

                // All checks passed, and pathBase holds the base folder.
                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }

        }
        /// <summary>
        /// Estrae i file collegati alla categoria
        /// </summary>
        /// <returns>I file collegati nella tabella corrente, null se errore</returns>
        private DataTable GetFileCollegati()
        {
            // Looked up by the header description and the current company.
            return DB.EntityDinamica.GetFileCollegatiACategoria(TestataCAT.Descrizione, ClsFramework.CodiceDitta);
        }

        /// <summary>
        /// Ritorna il numero di record presenti in tabella per la categoria
        /// </summary>
        /// <param name="descrizioneCategoria"></param>
        /// <returns></returns>
        public int GetNumRecordCategoria(string descrizioneCategoria)
        {
            string NomeMetodo = "GetNumRecordCategoria";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Counts rows of the dynamic table named by the category prefix and the current
                // header's description.
                return DB.EntityDinamica.GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.Categoria, _testaCategoria.Descrizione);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return -1;
            }
        }

        /// <summary>
        /// Controlla se la categoria è associata ad una struttura x l'archiviazione per tipo documento (Barcode standard)
        /// </summary>
        /// <returns>true se categoria presente in Barcode, false altrimenti</returns>
        public bool IsCategoriaPerArchiviazioneBarcodeGenerici()
        {
            string NomeMetodo = "IsCategoriaPerArchiviazioneBarcodeGenerici";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Barcode parameter rows that reference this category code.
                DB.Barcode_Parametri_Collection barcodeParamCollection = DB.Barcode_Parametri.GetByCategoria(_testaCategoria.Codice);
                if (barcodeParamCollection != null && barcodeParamCollection.Count > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Controlla se una categoria è presente in un lotto dello stato indicato
        /// </summary>
        /// <param name="CodiceCategoria">il codice della categoria</param>
        /// <param name="enumStatoLotto">lo stato da cercare</param>
        /// <param name="CodiceDitta">codice ditta</param>
        /// <returns>true se categoria è associata a lotti dello stato designato, false altrimenti</returns>
        private bool CategoriaPossiedeRecordInLottiConStato(int CodiceCategoria, ClsStrutture.enumStatoLotto enumStatoLotto,
            String CodiceDitta)
        {
            string NomeMetodo = "CategoriaPossiedeRecordInLottiConStato";
            string messaggioErrore = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The lot state is passed to the database as a letter.
                string stringStatoLotto = string.Empty;
                // aperto maps to "A", chiuso to "C" and firmato to "F". Other values send an empty
                // string.
                if (enumStatoLotto == ClsStrutture.enumStatoLotto.aperto)
                    stringStatoLotto = "A";
                else if (enumStatoLotto == ClsStrutture.enumStatoLotto.chiuso)
                    stringStatoLotto = "C";
                else if (enumStatoLotto == ClsStrutture.enumStatoLotto.firmato)
                    stringStatoLotto = "F";

                // Any record in a lot with that state counts.
                if (DB.EntityDinamica.GetNumeroRecordAssociazioneLottoCategoria(CodiceCategoria, stringStatoLotto, CodiceDitta) > 0)
                    return true;
                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, messaggioErrore, ex.ToString(), ClsStrutture.enumTipoErrore.erroreGenerico);
                return false;
            }
        }

        /// <summary>
        /// Criptazione della categoria selezionata
        /// </summary>
        /// <param name="codcategoria">codice categoria</param>
        /// <param name="numerodocCriptati">ritorna il numero di record criptati</param>
        /// <param name="numdocDacriptare">ritorna il numero di record da criptare</param>
        /// <param name="errore">errore rilevato</param>
        /// <returns>true se ok, false altrimenti</returns>
        public static bool CriptaCategoria(int codcategoria, 
            ref Int32 numerodocCriptati, ref Int32 numdocDacriptare, ref string errore)
        {
            try
            {
                // Counters are reset first, so callers get zeros on early failures.
                numerodocCriptati = 0;
                numdocDacriptare = 0;
                //1 controlli
                //  la categoria scelta deve essere impostata come criptata
                if (!DB.EntityDinamica.bcategoriaCategoriaCriptata(codcategoria))
                {
                    // Encrypting is allowed only when the category is flagged as encrypted. The
                    // message includes the category name.
                    errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleCategoriaNonCriptata,
                        new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria) });
                    return false;
                }

                // Filled by getByCripto.
                DataTable dt = new DataTable();
                // Reads the records that VerificaCategoria treats as not yet encrypted (first
                // argument false).
                if (!DB.EntityDinamica.getByCripto(false, codcategoria, ref dt, ref errore))
                    return false;

                // Progress is reset to 0 of 0 before the count is known.
                ClsCategoria.SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' Cripta file");

                //2. per ogni record
                if (dt != null && dt.Rows.Count > 0)
                {
                    // The total to process is the number of rows read.
                    numdocDacriptare = dt.Rows.Count;
                    ClsCategoria.SaveElaborazioneStato(numdocDacriptare, 0, "Elaborazione codice categoria: " + codcategoria + "' Cripta file");

                    // Progress is reported before each file, numbered from 1.
                    int icount = 0;
                    foreach (DataRow row in dt.Rows)
                    {
                        icount++;
                        ClsCategoria.SaveElaborazioneStato(numdocDacriptare, icount, "Elaborazione codice categoria: " + codcategoria + "' Cripta file");
                        // Columns are cast directly. A DBNull value throws, and the whole method
                        // returns false with the counters as they were.
                        int iidRecord = (Int32)row["IdCampo"];
                        string pathrelativo = (string)row["PathFile"];
                        bool bisfirmato = ((string)row["FirmaDigitale"] == "S") ? true : false;
                        string codditta = (string)row["CodiceDitta"];
                        string errrow = "";
                        // A failing file adds a message and the loop continues. With 10 rows and 2
                        // failures, the method returns true with 10 to encrypt, 8 encrypted and
                        // two messages.
                        if (!CriptaDecriptafile(true, codditta, codcategoria, iidRecord, bisfirmato, pathrelativo, ref errrow))
                        {
                            errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleErroreCripatzioneCat, new string[] { codcategoria.ToString(), iidRecord.ToString() })
                                + " " + errrow;
                        }
                        else
                        {
                            // Counts only files fully processed.
                            numerodocCriptati = numerodocCriptati + 1;

                        }
                    }
                }

                // True even when some files failed. Callers compare the two counters.
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions are appended to the error text.
                errore += ex.ToString();
                return false;
            }
        }

        
        /// <summary>
        /// metodo di verifica della criptazione
        /// </summary>
        /// <param name="codcategoria"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool VerificaCategoria(int codcategoria, ref string errore)
        {
            try
            {
                // Stays true only if every record passes every check.
                bool bfiletutticriptati = true;

                //1. per ogni record criptato
                DataTable dt = new DataTable();
                // First pass: records that should be encrypted.
                if (!DB.EntityDinamica.getByCripto(true, codcategoria, ref dt, ref errore))
                    return false;

                // Progress is reset for the first pass.
                ClsCategoria.SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' Verifica file criptati");

                int icount = 0;
                // Each record's files are checked for name prefix and existence.
                foreach (DataRow row in dt.Rows)
                {
                    icount++;
                    ClsCategoria.SaveElaborazioneStato(dt.Rows.Count, icount, "Elaborazione codice categoria: " + codcategoria + "' Verifica file non criptati");
                    //verifico se ha il file fisicamente e nel path corretto
                    int iidRecord = (Int32)row["IdCampo"];
                    string pathrelativo = (string)row["PathFile"];
                    bool bisfirmato = ((string)row["FirmaDigitale"] == "S") ? true : false;
                    string codditta = (string)row["CodiceDitta"];

                    // 1  file del documento
                    string pathFileresolved = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(pathrelativo, false);
                    // Resolved only for signed records.
                    string pathFilefirmatoresolved = "";
                    // An encrypted record's file name must contain "ENCR_".
                    if (!Path.GetFileName(pathFileresolved).Contains("ENCR_"))
                    {
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errverificaCategNoCriptofile,
                            new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria), iidRecord.ToString(), pathFileresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }
                    
                    //2 file firmato
                    if(bisfirmato)
                    {
                        // The signed copy's path is derived from the archived file path.
                        ClsDocumento doc= new ClsDocumento(null);
                        // The signed copy must also carry the prefix.
                        pathFilefirmatoresolved = doc.GetPathFirmatoDaArchiviato(pathFileresolved);
                        if (!Path.GetFileName(pathFilefirmatoresolved).Contains("ENCR_"))
                        {
                            errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errverificaCategNoCriptofile,
                                new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria), iidRecord.ToString(), pathFilefirmatoresolved }) + Environment.NewLine;
                            bfiletutticriptati = false;
                        }
                    }

                    //verifica esistenza
                    if(!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileresolved, true))
                    {
                        // A missing file adds the category name, record id and a message.
                        errore += DB.EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + iidRecord.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFileresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }
                    // For signed records, the signed copy must exist too.
                    if (bisfirmato && !GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFilefirmatoresolved, true))
                    {
                        errore += DB.EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + iidRecord.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFilefirmatoresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }
                }

               

                //2. per ogni record NON criptato
                DataTable dt1 = new DataTable();
                // Second pass: records that should not be encrypted.
                if (!DB.EntityDinamica.getByCripto(false, codcategoria, ref dt1, ref errore))
                    return false;

                ClsCategoria.SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' Verifica file criptati");

                // Counter reset for the second pass.
                icount = 0;
                foreach (DataRow row in dt1.Rows)
                {
                    icount++;
                    ClsCategoria.SaveElaborazioneStato(dt1.Rows.Count, icount, "Elaborazione codice categoria: " + codcategoria + "' Verifica file non criptati");
                    //verifico se ha il file fisicamente e nel path corretto
                    int iidRecord = (Int32)row["IdCampo"];
                    string pathrelativo = (string)row["PathFile"];
                    bool bisfirmato = ((string)row["FirmaDigitale"] == "S") ? true : false;
                    string codditta = (string)row["CodiceDitta"];

                    // 1  file del documento
                    string pathFileresolved = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(pathrelativo, false);
                    string pathFilefirmatoresolved = "";
                    // Reversed check: these files must not contain the prefix.
                    if (Path.GetFileName(pathFileresolved).Contains("ENCR_"))
                    {
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errverificaCategCryptofile,
                            new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria), iidRecord.ToString(), pathFileresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }

                    //2 file firmato
                    if (bisfirmato)
                    {
                        ClsDocumento doc = new ClsDocumento(null);
                        pathFilefirmatoresolved = doc.GetPathFirmatoDaArchiviato(pathFileresolved);
                        // The same reversed check for the signed copy.
                        if (Path.GetFileName(pathFilefirmatoresolved).Contains("ENCR_"))
                        {
                            errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errverificaCategCryptofile,
                                new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria), iidRecord.ToString(), pathFilefirmatoresolved }) + Environment.NewLine;
                            bfiletutticriptati = false;
                        }
                    }

                    //verifica esistenza
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileresolved, true))
                    {
                        errore += DB.EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + iidRecord.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFileresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }
                    if (bisfirmato && !GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFilefirmatoresolved, true))
                    {
                        errore += DB.EntityDinamica.TrovaNomeCategoria(codcategoria) + "id campo: '" + iidRecord.ToString() + "'  ";
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFilefirmatoresolved }) + Environment.NewLine;
                        bfiletutticriptati = false;
                    }
                }

                // False if any check failed in either pass. errore lists every problem, one per
                // line.
                return bfiletutticriptati;
            }
            catch (Exception ex)
            {
                errore += ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Decriptaggio della categoria selezionata
        /// </summary>
        /// <param name="codcategoria">codice categoria</param>
        /// <param name="numerodocDeCriptati">ritorna il numero dei record decriptati</param>
        /// <param name="numdocDaDecriptare">ritorna il numero dei record da decriptare</param>
        /// <param name="errore">errore rilevato</param>
        /// <returns>true se ok, false se errore</returns>
        public static bool DECriptaCategoria(int codcategoria, 
              ref Int32 numerodocDeCriptati, ref Int32 numdocDaDecriptare, ref string errore)
        {
            try
            {
                //1 controlli
                //  la categoria scelta non deve essere impostata come criptata
                numerodocDeCriptati = 0;
                // Counters are reset before any check.
                numdocDaDecriptare = 0;

                // Decrypting is allowed only when the category is no longer flagged as encrypted.
                if (DB.EntityDinamica.bcategoriaCategoriaCriptata(codcategoria))
                {
                    errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleCategoriaCriptata,
                        new string[] { DB.EntityDinamica.TrovaNomeCategoria(codcategoria) });
                    return false;
                }

                DataTable dt = new DataTable();
                // Reads the records whose files are encrypted (first argument true).
                if (!DB.EntityDinamica.getByCripto(true,codcategoria, ref dt, ref errore))
                    return false;

                ClsCategoria.SaveElaborazioneStato(0, 0, "Elaborazione codice categoria: " + codcategoria + "' decripta file");

                //2. per ogni record
                if (dt != null && dt.Rows.Count > 0)
                {
                    // The total to process is the number of encrypted records.
                    numdocDaDecriptare = dt.Rows.Count;
                    ClsCategoria.SaveElaborazioneStato(numdocDaDecriptare, 0, "Elaborazione codice categoria: " + codcategoria + "' decripta file ");

                    int icount = 0;
                    foreach (DataRow row in dt.Rows)
                    {
                        icount++;
                        ClsCategoria.SaveElaborazioneStato(numdocDaDecriptare, icount, "Elaborazione codice categoria: " + codcategoria + "' decripta  file criptati");

                        int iidRecord = (Int32)row["IdCampo"];
                        string pathrelativo = (string)row["PathFile"];
                        bool bisfirmato = ((string)row["FirmaDigitale"] =="S")? true : false ;
                        string codditta = (string)row["CodiceDitta"];

                        string errrow = "";
                        // Failures are collected and the loop continues, as in CriptaCategoria.
                        if (!CriptaDecriptafile(false, codditta, codcategoria, iidRecord, bisfirmato, pathrelativo, ref errrow))
                        {
                            errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleErroreCripatzioneCat, new string[] { codcategoria.ToString(), iidRecord.ToString() })
                                + " " + errrow;
                        }
                        else
                        {
                            numerodocDeCriptati = numerodocDeCriptati + 1;

                        }
                    }
                }

                // True even with partial failures. The counters show how many files were
                // processed.
                return true;
            }
            catch (Exception ex)
            {
                errore += ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// decriptazione e criptazione dei singoli file, se bCripta = true lo cripta, altrimenti lo decripta
        /// </summary>
        /// <param name="bCripta"></param>
        /// <param name="codDitta"></param>
        /// <param name="codcategoria"></param>
        /// <param name="idRecord"></param>
        /// <param name="bIsfirmato"></param>
        /// <param name="pathRelativoFile"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        private static bool CriptaDecriptafile(bool bCripta, string codDitta, int codcategoria,
            int idRecord, bool bIsfirmato, string pathRelativoFile, ref string errore)
        {
            try
            {
                // Absolute path of the archived file, from its stored relative path.
                string pathFileArchiviato = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(pathRelativoFile, false);
                // Filled only for signed records.
                string pathFileArchiviatoFirmato = string.Empty;

                //controlli preliminari
                if (Path.GetFileName(pathFileArchiviato).Contains("ENCR_") & bCripta)
                {
                    // Encrypting refuses a file whose name already carries the prefix.
                    errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleFileAlreadyCrypted, new string[] { pathFileArchiviato }) + Environment.NewLine;
                    return false;
                }
                // Decrypting refuses a file whose name lacks the prefix.
                if (!(Path.GetFileName(pathFileArchiviato).Contains("ENCR_")) & !bCripta)
                {
                    errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleFileAlreadyCrypted, new string[] { pathFileArchiviato }) + Environment.NewLine;
                    return false;
                }
                // Signed records run the same prefix checks on the signed copy.
                if(bIsfirmato)
                {
                    ClsDocumento doc = new ClsDocumento(null);
                    // Path of the signed copy, derived from the archived file.
                    pathFileArchiviatoFirmato = doc.GetPathFirmatoDaArchiviato(pathFileArchiviato);
                    if (Path.GetFileName(pathFileArchiviatoFirmato).Contains("ENCR_") & bCripta)
                    {
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleFileAlreadyCrypted, new string[] { pathFileArchiviatoFirmato }) + Environment.NewLine;
                        return false;
                    }
                    if (!(Path.GetFileName(pathFileArchiviatoFirmato).Contains("ENCR_")) & !bCripta)
                    {
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erroriGeneraleFileAlreadyCrypted, new string[] { pathFileArchiviatoFirmato }) + Environment.NewLine;
                        return false;
                    }
                }

                //controlli di esistenza cartelle
                string pathApp = System.IO.Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App");
                // Working folders "App", "App\App_Indicizzati" and "App\App_Firmati" are created
                // under the application path when missing.
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathApp, false))
                    GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "App", false);
                // Working folder for the document copy.
                string pathAppIndicizzati = Path.Combine( pathApp, "App_Indicizzati");
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathAppIndicizzati, false))
                    GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente( pathApp, "App_Indicizzati", false);
                // Working folder for the signed copy.
                string pathAppFirmati = Path.Combine(pathApp, "App_Firmati");
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaCartella(pathAppFirmati, false))
                    GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(pathApp , "App_Firmati", false);

                //copio i file
                // documento -> App\App_Indicizzati, firmato -> App\App_Firmati
                string pathApptempname = Path.Combine(pathAppIndicizzati, Path.GetFileName(pathFileArchiviato));
                // A leftover copy with the same name is deleted first.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathApptempname, false))
                    GestoreFiles.ClsGestoreFiles.DeleteFile(pathApptempname, false);
                //1 file del documento
                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileArchiviato, true))
                {
                    // The archived file must exist before any copy is made.
                    errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFileArchiviato }) + Environment.NewLine;
                    return false;
                }
                //copia il file documento
                if (!GestoreFiles.ClsGestoreFiles.CopiaFileNoDecript(pathFileArchiviato, pathApptempname, TipoImpersonator.IMPERSONATOR_TIF_2))
                {
                    // The original is copied as is into the working folder.
                    errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errCopiaFileCategriaToApp, new string[] { pathFileArchiviato, pathApptempname }) + Environment.NewLine;
                    return false;
                }
                //copia il file firmato
                string pathAppFirmatotempname = "";
                // The signed copy is handled the same way. On failure the working folders are
                // removed.
                if (bIsfirmato)
                {
                    // A missing signed copy aborts after cleanup.
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFileArchiviatoFirmato, true))
                    {
                        // Cleanup removes both working folders on every failure path from here on.
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errVerificaCDocNoesiste, new string[] { pathFileArchiviatoFirmato }) + Environment.NewLine;
                        return false;
                    }

                    // Target of the signed copy inside its working folder.
                    pathAppFirmatotempname = Path.Combine(pathAppFirmati, Path.GetFileName(pathFileArchiviatoFirmato));
                    // The signed copy is copied without decryption.
                    if (!GestoreFiles.ClsGestoreFiles.CopiaFileNoDecript(pathFileArchiviatoFirmato, pathAppFirmatotempname, TipoImpersonator.IMPERSONATOR_TIF_2))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errCopiaFileCategriaToApp, new string[] { pathFileArchiviatoFirmato, pathAppFirmatotempname }) + Environment.NewLine;
                        return false;
                    }
                }


                //criptazione file
                string encryptedPathfile = "";
                string encryptedPathfileF = "";
                // The encrypt branch writes the loaded bytes through SalvaFileByPathAssoluto with
                // its last flag true. The decrypt branch decrypts with DecryptByte and writes with
                // that flag false.
                if (bCripta)
                {
                    //criptazione
                    GestoreFiles.ClsGestoreFiles f= new GestoreFiles.ClsGestoreFiles();
                    // The working copy is read into memory.
                    System.IO.MemoryStream m = new MemoryStream( f.LoadStreamFromfile(pathApptempname, false));
                    string err = "";
                    // The output name adds the prefix: "doc.pdf" becomes "ENCR_doc.pdf" in the
                    // same working folder.
                    encryptedPathfile = Path.Combine(Path.GetDirectoryName(pathApptempname), "ENCR_" + Path.GetFileName(pathApptempname));
                    // A failed write removes the working folders.
                    if (!GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(m, encryptedPathfile, false, true))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                        errore = err;
                        return false;
                    }
                    if (bIsfirmato)
                    {
                        GestoreFiles.ClsGestoreFiles f1 = new GestoreFiles.ClsGestoreFiles();
                        MemoryStream m1 = new MemoryStream(f1.LoadStreamFromfile(pathAppFirmatotempname, false));
                        encryptedPathfileF = Path.Combine(Path.GetDirectoryName(pathAppFirmatotempname), "ENCR_" + Path.GetFileName(pathAppFirmatotempname));
                        if (!GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(m1, encryptedPathfileF, false, true) )
                        {
                            GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                            GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                            errore = err;
                            return false;
                        }

                    }
                }
                else
                {
                    // Decryption reads the working copy as bytes.
                    GestoreFiles.ClsGestoreFiles f = new GestoreFiles.ClsGestoreFiles();
                    // The bytes come from the working copy, not the archived original.
                    byte[] b = f.LoadStreamFromfile(pathApptempname, false);
                    byte[] b1 = null;
                    string err = "";
                    // DecryptByte returns the plain bytes in b1, or an error text.
                    if(!ClsEncryptionSecurity.DecryptByte(b, ref b1, ref err))
                    {
                        errore = err;
                        return false;
                    }
                    System.IO.MemoryStream m = new MemoryStream(b1);
                    // The output name drops every "ENCR_" occurrence: "ENCR_doc.pdf" becomes
                    // "doc.pdf".
                    encryptedPathfile = Path.Combine(Path.GetDirectoryName(pathApptempname), Path.GetFileName(pathApptempname).Replace("ENCR_",""));
                    // A failed write removes the working folders and raises a message through the
                    // static sender.
                    if (!GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(m, encryptedPathfile, false, false))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, (string)null, err, ClsStrutture.enumTipoErrore.erroreGenerico);
                        return false;
                    }
                    // The signed copy is decrypted the same way.
                    if (bIsfirmato)
                    {
                        byte[] bf = f.LoadStreamFromfile(pathAppFirmatotempname, false);
                        b1 = null;
                        err = "";
                        if (!ClsEncryptionSecurity.DecryptByte(bf, ref b1, ref err))
                        {
                            errore = err;
                            return false;
                        }
                        System.IO.MemoryStream mf = new MemoryStream(b1);
                        encryptedPathfileF = Path.Combine(Path.GetDirectoryName(pathAppFirmatotempname), Path.GetFileName(pathAppFirmatotempname).Replace("ENCR_", ""));
                        if (!GestoreFiles.ClsGestoreFiles.SalvaFileByPathAssoluto(mf, encryptedPathfileF, false, false))
                        {
                            GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                            GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, (string)null, err, ClsStrutture.enumTipoErrore.erroreGenerico);
                            return false;
                        }

                    }
                }
                //copio il file in directory originale
                string newPath = Path.Combine(Path.GetDirectoryName(pathFileArchiviato), Path.GetFileName(encryptedPathfile));
                // The processed file is copied back next to the original under its new name. The
                // original is still in place.
                if((!GestoreFiles.ClsGestoreFiles.CopiaFileNoDecript(encryptedPathfile, newPath, TipoImpersonator.IMPERSONATOR_TIF_3)))
                {
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                    errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errCopiaFileCategriaToApp, new string[] { pathFileArchiviato, pathApptempname }) + Environment.NewLine;
                    return false;
                }
                string newPathF = "";
                if (bIsfirmato)
                {
                    // The signed copy goes back next to its own original.
                    newPathF = Path.Combine(Path.GetDirectoryName(pathFileArchiviatoFirmato), Path.GetFileName(encryptedPathfileF));
                    // On failure, the copy is removed from the destination along with the working
                    // folders.
                    if ((!GestoreFiles.ClsGestoreFiles.CopiaFileNoDecript(encryptedPathfileF, newPathF, TipoImpersonator.IMPERSONATOR_TIF_3)))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                        GestoreFiles.ClsGestoreFiles.DeleteFile(newPathF, true);
                        errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errCopiaFileCategriaToApp, new string[] { pathFileArchiviato, pathApptempname }) + Environment.NewLine;
                        return false;
                    }

                }
                //aggiorno il path nel db, con il nuovo path 
                string newPathrelative = "";
                // The stored relative path gets or loses the prefix the same way as the file name.
                if (bCripta) { newPathrelative = Path.Combine(Path.GetDirectoryName(pathRelativoFile), "ENCR_" + Path.GetFileName(pathRelativoFile)); }
                else { newPathrelative = Path.Combine(Path.GetDirectoryName(pathRelativoFile), Path.GetFileName(pathRelativoFile).Replace("ENCR_", "")); }
                // The record's path and encryption state are updated in the database.
                if (!DB.EntityDinamica.SetFileCriptatoDecriptato(bCripta, codDitta, codcategoria, idRecord, newPathrelative, ref errore))
                {
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                    // If the update fails, the new files are removed and the originals stay, so
                    // the record still points to existing files.
                    GestoreFiles.ClsGestoreFiles.DeleteFile(newPath, true);
                    if (bIsfirmato)
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteFile(newPathF, true);
                    }
                    return false;
                }

                //rinomino la thumb
                string extension = "";
                // The extension decides whether a thumbnail is expected.
                GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathFileArchiviato, out extension);
                
                string thumbPath = "";
                // A PDF's thumbnail is a JPEG next to it: "ENCR_doc.pdf" has "ENCR_doc_thumb.jpg".
                if(extension.ToLower()==".pdf")
                {
                    // The thumbnail path is the file path without its extension plus "_thumb.jpg".
                    thumbPath = pathFileArchiviato.Substring(0, pathFileArchiviato.Length - extension.Length) + "_thumb.jpg";
                }
                else if(extension.ToLower()==".tga")
                {
                    // A TGA's thumbnail keeps the same extension: "doc.tga" has "doc_thumb.tga".
                    thumbPath = pathFileArchiviato.Substring(0, pathFileArchiviato.Length - extension.Length) + string.Format("_thumb{0}",extension);
                }
                // Other extensions have no thumbnail to rename.
                if(!string.IsNullOrEmpty(thumbPath))
                {
                    if (bCripta)
                    {
                        // Encrypting adds the prefix to the thumbnail's file name. RenameFile
                        // receives only the new name.
                        string newPath1 = "ENCR_" + Path.GetFileName(thumbPath);
                        GestoreFiles.ClsGestoreFiles.RenameFile(thumbPath, newPath1, true);
                    }
                    else
                    {
                        // Decrypting removes the prefix from the thumbnail name.
                        string newPath1 = Path.GetFileName(thumbPath).Replace("ENCR_", "");
                        GestoreFiles.ClsGestoreFiles.RenameFile(thumbPath, newPath1, true);
                    }
                }
                
                //cancello i file provvisori e quelli originali ora non più utilizzati
                GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppIndicizzati), false);
                // Working folders are removed before the originals are deleted.
                GestoreFiles.ClsGestoreFiles.DeleteDirectory((pathAppFirmati), false);
                // The originals are deleted only after the database points to the new files.
                GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileArchiviato, true);
                if (bIsfirmato)
                {
                    GestoreFiles.ClsGestoreFiles.DeleteFile(pathFileArchiviatoFirmato, true);
                }




                // The file, its signed copy, the thumbnail and the database path have all been
                // switched.
                return true;
            }
            catch (Exception ex)
            {
                errore += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Reports progress as total, processed count and phase text.
        /// </summary>
        public static void SaveElaborazioneStato(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            // Raised only when a handler is attached.
            if (OnElaborazioneStato != null)
            {
                // The sender is always null, because the method is static.
                OnElaborazioneStato(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _DescrizioneFase));
            }
        }
        /// <summary>
        /// A public static delegate field, not an event, so assigning it with = replaces every
        /// attached handler.
        /// </summary>
        public static EventHandler<EventArgsElaborazione> OnElaborazioneStato;

        #endregion
    }

}
