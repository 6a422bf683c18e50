/*
 * Keeps an editable workflow model in memory and moves it to and from the database: header records
 * in ocol_Testa, their categories in ocol_T_Cat, and body rows in ocol_Corpo that form a tree
 * through padreId, each row with its own categories. The usual sequence is Init or Ripristina,
 * then Apri or Nuovo, then row edits through NuovoRiga, EditRiga, RipristinaRiga and EliminaRiga,
 * then Salva, which runs testPreSalva and writes everything as delete-then-insert commands in one
 * transaction. PropertyChanged handlers attached on load keep the _isChange and _isChangeAttivita
 * flags current, and oCorpoCopy holds the snapshot used to undo a row edit. ApriTask, SalvaTask
 * and RipristinaTask apply the same ideas to a single standalone row at index 0, and the query
 * methods build lists for selectors, some with a placeholder entry of code 0.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using System.ComponentModel;
using Utility;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    /// <summary>
    /// The constructor leaves the three lists null, so Init or Ripristina must run before Apri,
    /// NuovoRiga or the validators, which index or enumerate the lists directly.
    /// </summary>
    public class clsWF_MManage : Cls_Base, IDisposable
    {
        /// <summary>
        /// Static, so every instance shares one sender; it is the sender passed to most error
        /// reports here, and GetAllCategorie, GetAllGruppi and GetAllWfEmail also hand it to the
        /// objects they build.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "clsWF_MManage";
        /// <summary>
        /// Header records; Apri appends to this list rather than replacing it, testPreSalvaRiga
        /// reads its first entry and Salva ends up working with its last entry.
        /// </summary>
        public List<clsWF_MTesta> ocol_Testa;
        /// <summary>
        /// Categories of the header; an entry whose CodiceTp is 0 is treated by the validators as
        /// the unselected placeholder.
        /// </summary>
        public List<clsWF_MTesta_Categorie> ocol_T_Cat;
        /// <summary>
        /// Body rows; padreId holds the codice of the parent row and 0 marks the root. Rows not yet
        /// saved carry codes below 1 until Salva or SalvaTask assigns database codes.
        /// </summary>
        public List<clsWF_MCorpo> ocol_Corpo ;
        /// <summary>
        /// Header being saved; Salva leaves it pointing at the last entry of ocol_Testa and takes
        /// the header record and the new header code from it.
        /// </summary>
        private clsWF_MTesta oTesta;
        public clsWF_MTesta_Categorie oTesta_Cat;
        /// <summary>
        /// Last row prepared by NuovoRiga; Dispose detaches its change handler.
        /// </summary>
        public clsWF_MCorpo oCorpo;
        /// <summary>
        /// Snapshot used by RipristinaRiga and RipristinaTask to undo edits; null means no snapshot
        /// was taken, which RipristinaRiga treats as a row to remove and RipristinaTask as a list
        /// to empty.
        /// </summary>
        public clsWF_MCorpo oCorpoCopy;
        /// <summary>
        /// Set by Nuovo, NuovoTask and Duplica; it makes Salva and SalvaTask assign new codes and
        /// skip the delete commands.
        /// </summary>
        private bool _isNew;
        /// <summary>
        /// Dirty flags: _isChange is raised by any change, _isChangeAttivita only by row and
        /// row-category changes; both are cleared after a successful Apri or save.
        /// </summary>
        private bool _isChange;
        private bool _isChangeAttivita;
        public event EventHandler OnAdd;

        #region costruttori
        public clsWF_MManage()
        {
        }
        /// <summary>
        /// Creates empty lists without touching the flags; Ripristina does the same and also clears
        /// the flags.
        /// </summary>
        public void Init()
        {
            ocol_Testa = new List<clsWF_MTesta>();
            ocol_T_Cat = new List<clsWF_MTesta_Categorie>();
            ocol_Corpo = new List<clsWF_MCorpo>();
        }
        #endregion


        #region properties
        public bool isNew
        {
            get { return _isNew; }
        }

        public bool isChange
        {
            get { return _isChange; }
        }

        public bool isChangeAttivita
        {
            get { return _isChangeAttivita; }
            set { _isChangeAttivita = value; }
        }
        #endregion

        /// <summary>
        /// Starts a new model: only the header categories are replaced, so ocol_Testa and
        /// ocol_Corpo keep whatever they held, and the next Salva takes the new-record branch.
        /// </summary>
        public void Nuovo()
        {
            ocol_T_Cat = new List<clsWF_MTesta_Categorie>();
            _isNew = true;
            _isChange = true;
        }



        #region corpo
        /// <summary>
        /// Prepares the row most recently placed in ocol_Corpo as a new, unsaved row and marks the
        /// model as changed.
        /// </summary>
        public void NuovoRiga()
        {
            // With an empty list nothing is stamped; only the snapshot and the flags change.
            if (ocol_Corpo.Count > 0)
            {
                // MaxRiga ends as the highest nRiga plus one: rows with nRiga 1, 3, 2 give 2, then
                // 4, and 2 is skipped because 4 <= 2 is false, so the new row gets 4. The last row
                // itself is included in the scan.
                int MaxRiga= 0;
                foreach (clsWF_MCorpo c in ocol_Corpo)
                {
                    if (MaxRiga <= c.nRiga)
                    {
                        MaxRiga = c.nRiga + 1;
                    }
                }
                // No row is added here: the last row in the list is the one stamped as new and
                // subscribed for change tracking.
                oCorpo = ocol_Corpo[ocol_Corpo.Count - 1];
                oCorpo.PropertyChanged += new PropertyChangedEventHandler(oCorpo_PropertyChanged);
                // Temporary negative code from the list size, e.g. a list of four rows gives -4;
                // Salva replaces codes below 1 with database codes and relinks the children that
                // point at them.
                oCorpo.codice = ocol_Corpo.Count * -1;
                oCorpo.nRiga = MaxRiga;
                oCorpo.deleted = false;
                oCorpo.created = true;
            }
            // Clearing the snapshot makes RipristinaRiga remove the row instead of restoring
            // fields if the edit is cancelled.
            oCorpoCopy = null;
            _isChange = true;
            _isChangeAttivita = true;
        }
        /// <summary>
        /// Only flags the row; it stays in ocol_Corpo, the deleted checks in the validators skip
        /// it, and Salva does not reinsert it, so its delete-then-insert removes it from the
        /// database.
        /// </summary>
        public void EliminaRiga(clsWF_MCorpo oCorpo)
        {
            oCorpo.deleted = true;
            _isChange = true;
            _isChangeAttivita = true;
        }
        public void EliminaTestataCategoria()
        {
            _isChange = true;
        }
        public void NuovaTestataCategoria()
        {
            _isChange = true;
        }

        /// <summary>
        /// Takes a snapshot of the row at nElement so RipristinaRiga can roll its fields back. If
        /// the index is out of range the exception is reported and oCorpoCopy keeps the blank row
        /// built on the first line.
        /// </summary>
        public void EditRiga(int nElement)
        {
            try
            {
                oCorpoCopy = new clsWF_MCorpo();
                oCorpoCopy = (clsWF_MCorpo)ocol_Corpo[nElement].Clone();
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "EditRiga", "EditRiga: " + f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);

            }
        }

        /// <summary>
        /// Undoes the edit of the row at nElement: with no snapshot the row is removed, otherwise
        /// its fields and categories are copied back from oCorpoCopy. Indexes outside the list are
        /// ignored and the dirty flags are left unchanged.
        /// </summary>
        public void RipristinaRiga(int nElement)
        {
            try
            {
                if (nElement >= 0 && ocol_Corpo.Count > nElement)
                {
                    if (oCorpoCopy == null)
                    {
                        //se non è stato editato
                        //clear dell'oggetto che mi serve per ripristinare la tabella
                        ocol_Corpo.RemoveAt(nElement);
                    }
                    else
                    {

                        // Fields are copied onto the existing row object, so the row keeps its
                        // identity and its subscribed change handler; only the fields listed here
                        // roll back.
                        ocol_Corpo[nElement].codGruppo = oCorpoCopy.codGruppo;
                        ocol_Corpo[nElement].descrAtt = oCorpoCopy.descrAtt;
                        ocol_Corpo[nElement].email = oCorpoCopy.email;
                        ocol_Corpo[nElement].flgAbiliNote = oCorpoCopy.flgAbiliNote;
                        ocol_Corpo[nElement].flgCancPrevTask = oCorpoCopy.flgCancPrevTask;
                        ocol_Corpo[nElement].flgDistattivo = oCorpoCopy.flgDistattivo;
                        ocol_Corpo[nElement].flgChiusura = oCorpoCopy.flgChiusura;
                        ocol_Corpo[nElement].flgDocuFull = oCorpoCopy.flgDocuFull;
                        ocol_Corpo[nElement].padreId = oCorpoCopy.padreId;
                        ocol_Corpo[nElement].nRiga = oCorpoCopy.nRiga;
                        ocol_Corpo[nElement].nome = oCorpoCopy.nome;
                        if (ocol_Corpo[nElement].oCorpo_Cat != null)
                        { ocol_Corpo[nElement].oCorpo_Cat.Clear(); }
                        // Categories come from the snapshot's oCorpo_CatClone; when that is null
                        // the row ends up with an emptied category list.
                        if (oCorpoCopy.oCorpo_CatClone != null)
                        {
                            foreach (clsWF_MCorpo_Categorie categoria in oCorpoCopy.oCorpo_CatClone)
                            {
                                ocol_Corpo[nElement].oCorpo_Cat.Add(categoria);
                            }
                        }
                        ocol_Corpo[nElement].Clone();
                    }
                }
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "ReplaceRiga", "ReplaceRiga: " + f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);

            }
        }

        /// <summary>
        /// Validates one row against the current model, reporting and returning false at the first
        /// failed rule: the row's own testPreSalva, category rules unless the first header has
        /// flgBloccoFascCat, parent existence, self-parenting, a single closing row and presence of
        /// a root. On success the row's created flag is cleared.
        /// </summary>
        public bool testPreSalvaRiga(clsWF_MCorpo oNewCorpo)
        {
            if (!oNewCorpo.testPreSalva())
            {
                return false;
            }
            // Reads ocol_Testa[0], so at least one header must be loaded.
            if (!ocol_Testa[0].flgBloccoFascCat)
            {
                //controllo se la fascicolazione ha delle categorie configurate
                if (ocol_T_Cat.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.vuotoFascCat, ClsStrutture.enumTipoErrore.Visualizza);
                    return false;
                }
                else
                {
                    //se c'è una categoria solo ed è "Seleziona elemento"
                    if (ocol_T_Cat.Count == 1 && ocol_T_Cat[0].CodiceTp == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.categoriaInvalida, ClsStrutture.enumTipoErrore.Visualizza);
                        return false;
                    }
                }

                //controllo le categorie per ogni riga
                if (oNewCorpo.oCorpo_Cat != null)
                {
                    foreach (clsWF_MCorpo_Categorie cCategoT in oNewCorpo.oCorpo_Cat)
                    {
                        // Row categories must have a code above zero, which also rejects the
                        // placeholder 0, and must appear among the header's categories.
                        if (cCategoT.codiceTp <= 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.categoriaSottoTaskInvalida, ClsStrutture.enumTipoErrore.Visualizza);
                            return false;
                        }

                        if (!ocol_T_Cat.Exists(x => x.CodiceTp == cCategoT.codiceTp))
                        {
                            // The description shown in the message is read from the database by
                            // the row category's code.
                            string strDescr = DB.TestataProspettiva.GetByPk(cCategoT.codiceTp).Descrizione;
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.noInPadre, ClsStrutture.enumTipoErrore.Visualizza, strDescr, oNewCorpo.descrAtt);
                            return false;
                        }
                    }
                }
            }

            //controllo se c'è la root
            if (ocol_Corpo.Count > 1 && oNewCorpo.padreId != 0)
            {
                // The parent check runs only when there is more than one row and the row is not a
                // root; the parent must match the codice of some row, deleted or not.
                bool flg = false;
                foreach (clsWF_MCorpo c in ocol_Corpo)
                {
                    if (oNewCorpo.padreId == c.codice)
                    {
                        flg = true;
                    }
                }
                if (flg == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga", clsErrori.enumTipoErrore.noPadre, ClsStrutture.enumTipoErrore.Attenzione);
                    return false;
                }
            }
            // A row may not be its own parent; a row whose codice is -1 is exempt from this check.
            if (ocol_Corpo.Count > 0 && oNewCorpo.padreId == oNewCorpo.codice && oNewCorpo.codice != -1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga", clsErrori.enumTipoErrore.mioStesso, ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
            if (oNewCorpo.flgChiusura)
            {
                // Only one live closing row may exist: when the checked row closes, any other
                // non-deleted closing row with a different codice fails.
                foreach (clsWF_MCorpo oC in ocol_Corpo)
                {
                    if (oC.flgChiusura && oNewCorpo.codice != oC.codice && !oNewCorpo.deleted && !oC.deleted)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga", clsErrori.enumTipoErrore.loopNonOk, ClsStrutture.enumTipoErrore.Visualizza);
                        return false;
                    }
                }
            }

            // At least one row in the list must have padreId 0; deleted rows count here, unlike
            // the exact count in testPreSalva.
            bool flg1 = false;
            foreach (clsWF_MCorpo c in ocol_Corpo)
            {
                if (c.padreId == 0)
                {
                    flg1 = true;
                    break;
                }
            }
            if (!flg1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga", clsErrori.enumTipoErrore.rootNecessaria, ClsStrutture.enumTipoErrore.Visualizza);
                return false;
            }
            // Marks the row as accepted; NuovoRiga sets created to true on new rows.
            oNewCorpo.created = false;
            return true;
        }

        #endregion

        /// <summary>
        /// Validates the whole model: every header, a non-empty body, header categories,
        /// duplicates, closing rows, each row through testPreSalvaRiga, and exactly one live root.
        /// The first failure is reported and returns false.
        /// </summary>
        public bool testPreSalva()
        {
            // oT ends as the last header checked, and its flgBloccoFascCat decides whether the
            // category rules below apply; testPreSalvaRiga instead reads the first header.
            clsWF_MTesta oT = null;
            if (ocol_Testa != null)
            {
                foreach (clsWF_MTesta o in ocol_Testa)
                {
                    oT = o;
                    if (!oT.testPreSalva())
                    {
                        return false;
                    }
                }
            }
            //controllo che ci sia almeno una riga
            if (ocol_Corpo.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalva", clsErrori.enumTipoErrore.vuotoCorpo, ClsStrutture.enumTipoErrore.Visualizza);
                return false;
            }

            if (!oT.flgBloccoFascCat)
            {
                //controllo che ci sia almeno una categoria
                if (ocol_T_Cat == null || ocol_T_Cat.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalva", clsErrori.enumTipoErrore.vuotoCategorie, ClsStrutture.enumTipoErrore.Visualizza);
                    return false;
                }
            }

            //non ci sono categorie = "Seleziona elemento"
            if (!oT.flgBloccoFascCat)
            {
                // CodiceTp 0 marks the unselected placeholder entry, so any such entry blocks
                // saving.
                foreach (clsWF_MTesta_Categorie oC in ocol_T_Cat)
                { 
                    if (oC.CodiceTp == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalva", clsErrori.enumTipoErrore.vuotoFascCat, ClsStrutture.enumTipoErrore.Visualizza);
                        return false;
                    }
                }
            }

            //controllo se ci sono categorie duplicate nella Fascicolazione 
            if (ocol_T_Cat != null)
            {
                foreach (clsWF_MTesta_Categorie item in ocol_T_Cat)
                {
                    // Collects the entries with the same CodiceTp; e.g. codes 5, 7, 5 give two
                    // items for the first entry and the save is refused.
                    List<clsWF_MTesta_Categorie> list_WfCat = ocol_T_Cat.FindAll(x => x.CodiceTp == item.CodiceTp);
                    if (list_WfCat != null && list_WfCat.Count > 1)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalva", clsErrori.enumTipoErrore.CategoriaDuplicata, ClsStrutture.enumTipoErrore.Visualizza);
                        return false;
                    }
                }
            }

            bool flgFine = false;
            foreach (clsWF_MCorpo cC in ocol_Corpo)
            {
                // A closing row must have no live children: any non-deleted row whose padreId
                // equals its codice fails the save.
                if (cC.flgChiusura && ocol_Corpo.Exists(x => x.padreId == cC.codice && x.deleted == false))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.NoFiglioTaskChiusura, ClsStrutture.enumTipoErrore.Visualizza);
                    return false;
                }
                // Every row, deleted ones included, also goes through testPreSalvaRiga.
                if (!testPreSalvaRiga(cC)) { return false; }
                // At least one non-deleted closing row is required.
                if (cC.flgChiusura && !cC.deleted)
                {
                    flgFine = true;
                }
            }
            if (!flgFine)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.NoTaskChiusura, ClsStrutture.enumTipoErrore.Visualizza);
                return false;
            }
            // Exactly one non-deleted root is allowed: no root, or two live rows both with padreId
            // 0, fails.
            int flgCount = 0;
            foreach (clsWF_MCorpo oC in ocol_Corpo)
            {
                if (!oC.deleted && oC.padreId == 0)
                {
                    flgCount++;
                }
            }
            if (flgCount != 1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "ClsWf_manager.testPreSalvaRiga", clsErrori.enumTipoErrore.rootNecessaria, ClsStrutture.enumTipoErrore.Visualizza);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Validates and writes the whole model as one transaction of queued commands. An existing
        /// model is rewritten by deleting its rows, row categories, header categories and header,
        /// then reinserting; with bDelete true only the deletes are queued, so the model is
        /// removed. Any exception is reported and false is returned.
        /// </summary>
        public bool Salva(bool bDelete)
        {
            // Early refusal when the header categories are an empty list and either no header is
            // loaded or the last header does not block categories; a null list skips this check.
            if (ocol_T_Cat!= null && ocol_T_Cat.Count == 0 && (ocol_Testa == null || ocol_Testa.Count == 0 || !ocol_Testa[ocol_Testa.Count - 1].flgBloccoFascCat))
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, "testPreSalvaRiga", clsErrori.enumTipoErrore.vuotoFascCat, ClsStrutture.enumTipoErrore.Visualizza);
                return false;
            }
            TnetSqlCommandCollection tDB;

            //Salva Attivita 
            try
            {
                tDB = new TnetSqlCommandCollection();

                // oTesta is set to each header in turn, so after the loop it is the last one;
                // testPreSalva validates the full model on each pass.
                foreach (clsWF_MTesta o in ocol_Testa)
                {
                    oTesta = o;
                    if (!testPreSalva())
                    {
                        return false;
                    }
                }
                // The header record is built before any new code exists, so for a new model
                // wmt_Codice is set on it separately below.
                DB.WF_Mod_Testa dbWTesta = oTesta.ValorizzaRecordByDB();

                if (_isNew)
                {                       
                    // The new header code is the database maximum plus one, e.g. 41 gives 42; it
                    // is read before the transaction that inserts it runs.
                    oTesta.Codice = DB.WF_Mod_Testa.GetMax() + 1;
                    dbWTesta.wmt_Codice = oTesta.Codice;

                    foreach (clsWF_MTesta_Categorie cat in ocol_T_Cat)
                    {
                        cat.CodiceWmt = oTesta.Codice;
                    }

                    // Every row is renumbered from the row maximum plus one, and children are
                    // repointed before their parent's code changes: with rows -1 (root) and -2
                    // (padreId -1) and maximum 100, the child's padreId becomes 101, the root
                    // becomes 101 and the child 102. These changes happen in memory before the
                    // transaction runs.
                    int Max = DB.WF_Mod_Corpo.GetMax()+1;//codice
                    foreach (clsWF_MCorpo c in ocol_Corpo)
                    {
                        c.CodiceWmt = oTesta.Codice;
                        IEnumerable<clsWF_MCorpo> list_padre = ocol_Corpo.Where(p => p.padreId == c.codice);
                        if (list_padre.Count() > 0)
                        {
                            foreach (clsWF_MCorpo padreNew in list_padre)
                            {
                                padreNew.padreId = Max;
                            }
                        }
                        c.codice = Max;
                        ++Max;

                        if(c.oCorpo_Cat != null)
                        {
                            foreach (clsWF_MCorpo_Categorie corpo_cat in c.oCorpo_Cat)
                            {
                                // Row categories take their row's new code.
                                corpo_cat.codiceWmc = c.codice;
                            }
                        }
                    }
                }
                else
                {
                    //salva array se non è nuova
                    foreach (clsWF_MCorpo c in ocol_Corpo)
                    {
                        // Existing model: delete commands are queued for every row and its
                        // categories, then for the header categories and the header, so child
                        // records go before their parents and all deletes precede the inserts.
                        DB.WF_Mod_Corpo dbWCorpoCat = c.ValorizzaRecordByDB();
                        tDB.AddCommand(DB.WF_Mod_Corpo_Categorie.GetDeleteCommandByTesta(c.codice));
                        tDB.AddCommand(dbWCorpoCat.GetDeleteCommand());
                    }

                    tDB.AddCommand(DB.WF_Mod_Testa_Categorie.GetDeleteCommandByTesta(dbWTesta.wmt_Codice));
                    tDB.AddCommand(dbWTesta.GetDeleteCommand());
                }
                // Inserts follow the deletes in the same command list, so an update is a full
                // rewrite; they are skipped when bDelete is true.
                if (!bDelete)
                {
                    //sempre
                    tDB.AddCommand(dbWTesta.GetInsertCommand());

                    if (ocol_T_Cat != null)
                    {
                        foreach (clsWF_MTesta_Categorie cCat in ocol_T_Cat)
                        {
                            // A code of 0 means the category is not yet tied to a header, so it
                            // takes the header's code.
                            if (cCat.CodiceWmt == 0)
                            {
                                cCat.CodiceWmt = oTesta.Codice;
                            }
                            DB.WF_Mod_Testa_Categorie dbWF_TCat = cCat.ValorizzaRecordByDB();
                            tDB.AddCommand(dbWF_TCat.GetInsertCommand());
                        }
                    }

                    // The maximum is read again; for a new model every code is already positive
                    // after the renumbering above, so only rows of an existing model with codes
                    // below 1 are renumbered here, with the same child relinking.
                    int Max = DB.WF_Mod_Corpo.GetMax() + 1;//codice
                    foreach (clsWF_MCorpo c in ocol_Corpo)
                    {
                        // Deleted rows are left out of the inserts, and because all rows were
                        // deleted above they disappear from the database.
                        if (!c.deleted)
                        {
                            if (c.CodiceWmt == 0)
                            {
                                c.CodiceWmt = oTesta.Codice;
                            }

                            if (c.codice < 1)//se il codice era negativo lo sovrascrivo
                            {
                                IEnumerable<clsWF_MCorpo> list_padre = ocol_Corpo.Where(p => p.padreId == c.codice);
                                if (list_padre.Count() > 0)
                                {
                                    foreach (clsWF_MCorpo padreNew in list_padre)
                                    {
                                        padreNew.padreId = Max;
                                    }
                                }
                                c.codice = Max;
                                ++Max;
                            }
                            DB.WF_Mod_Corpo dbWCorpoCat = c.ValorizzaRecordByDB();
                            tDB.AddCommand(dbWCorpoCat.GetInsertCommand());
                            if (c.oCorpo_Cat!=null)
                            {
                                foreach (clsWF_MCorpo_Categorie cCat in c.oCorpo_Cat)
                                {
                                    // Row categories with codiceWmc 0 are attached to their row's
                                    // code, which may have just been assigned.
                                    if (cCat.codiceWmc == 0)
                                    {
                                        cCat.codiceWmc = c.codice;
                                    }
                                    DB.WF_Mod_Corpo_Categorie dbWF_TCorpoCat = cCat.ValorizzaRecordByDB();
                                    tDB.AddCommand(dbWF_TCorpoCat.GetInsertCommand());
                                }
                            }
                        }
                    }
                }

                // Runs every queued command as one transaction; the flags are reset only when it
                // returns without an exception.
                TnetSql.ExecuteTransaction(tDB);
                _isNew = false;
                _isChange = false;
                _isChangeAttivita = false;
                return true;
            }
            catch (Exception f)
            {

                ClsGestioneMessaggi.GeneraErrore(senderStatico, "Salva()", f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
        }

        /// <summary>
        /// Discards the model with new empty lists and cleared flags; oTesta, oCorpoCopy and the
        /// subscriptions on the old objects are left as they were.
        /// </summary>
        public void Ripristina()
        {
            _isNew = false;
            _isChange = false;
            _isChangeAttivita = false;
            ocol_Testa = new List<clsWF_MTesta>();
            ocol_T_Cat = new List<clsWF_MTesta_Categorie>();
            ocol_Corpo = new List<clsWF_MCorpo>();
        }

        /// <summary>
        /// Loads model id: the header is appended to ocol_Testa, which must already exist and is
        /// not cleared, so each call adds one more header. Change handlers are attached to the
        /// loaded objects, then the flags are cleared so loading does not count as a change.
        /// </summary>
        public bool Apri(int id)
        {
            try
            {
                oTesta = clsWF_MTesta.GetByPk(id);
                ocol_Testa.Add(oTesta);
                foreach (clsWF_MTesta oW in ocol_Testa)
                {
                    oW.PropertyChanged += new PropertyChangedEventHandler(oTestata_PropertyChanged);
                }
                ocol_T_Cat = clsWF_MTesta_Categorie.GetByPk(id);
                if(ocol_T_Cat != null)
                {
                    foreach (clsWF_MTesta_Categorie tc in ocol_T_Cat)
                    {
                        tc.PropertyChanged += new PropertyChangedEventHandler(oTestataCatego_PropertyChanged);
                    }
                }
                ocol_Corpo = clsWF_MCorpo.GetByPk(id);
                if (ocol_Corpo != null)
                {
                    foreach (clsWF_MCorpo c in ocol_Corpo)
                    {
                        c.PropertyChanged += new PropertyChangedEventHandler(oCorpo_PropertyChanged);
                        // Row categories are loaded per row by the row's codice.
                        c.oCorpo_Cat = clsWF_MCorpo_Categorie.GetByPk(c.codice);
                        if (c.oCorpo_Cat != null)
                        {
                            foreach (clsWF_MCorpo_Categorie cat in c.oCorpo_Cat)
                            {
                                cat.PropertyChanged += new PropertyChangedEventHandler(oCorpoCatego_PropertyChanged);                                
                            }
                        }
                    }
                }

                _isNew = false;
                _isChange = false;
                _isChangeAttivita = false;

                return true;
            }
            catch (Exception f)
            {

                ClsGestioneMessaggi.GeneraErrore(senderStatico, "Apri()", f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
        }
        
        public void EditCategorie()
        {
            _isChange = true;
        }

        /// <summary>
        /// Only sets the new flag, so the next Salva on the loaded model takes the new branch:
        /// header and rows get fresh codes and no deletes are queued, producing a copy.
        /// </summary>
        public bool Duplica()
        {
            _isNew = true;
            return true;
        }


        /// <summary>
        /// Loads one row as a standalone task into a fresh ocol_Corpo, using -99999 as the second
        /// key, the same value SalvaTask writes as CodiceWmt for new tasks. The row gets change and
        /// OnAdd handlers, its categories are loaded, and a cloned snapshot is stored in oCorpoCopy
        /// for RipristinaTask.
        /// </summary>
        public bool ApriTask(int id)
        {
            try
            {
                ocol_Corpo = new List<clsWF_MCorpo>();
                ocol_Corpo.Add(clsWF_MCorpo.GetByPk(id, -99999));
                foreach (clsWF_MCorpo c in ocol_Corpo)
                {
                    // A null result is still added to the list; this check only skips wiring it.
                    if (c != null)
                    {
                        c.PropertyChanged += new PropertyChangedEventHandler(oCorpo_PropertyChanged);
                        c.OnAdd += new EventHandler(OnAdd_Catego_corpo);
                        c.oCorpo_Cat = clsWF_MCorpo_Categorie.GetByPk(c.codice);
                        if (c.oCorpo_Cat != null)
                        {
                            foreach (clsWF_MCorpo_Categorie cat in c.oCorpo_Cat)
                            {
                                cat.PropertyChanged += new PropertyChangedEventHandler(oCorpoCatego_PropertyChanged);
                            }
                        }
                        oCorpoCopy = new clsWF_MCorpo();
                        oCorpoCopy = (clsWF_MCorpo)ocol_Corpo[0].Clone();
                    }
                }

                // Leaves _isChangeAttivita as it was.
                _isNew = false;
                _isChange = false;
                return true;
            }
            catch (Exception f)
            {

                ClsGestioneMessaggi.GeneraErrore(senderStatico, "Apri()", f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
        }

        /// <summary>
        /// Changes no data; only marks the model as changed.
        /// </summary>
        public void DeleteCorpoCategoTask()
        {
            _isChange = true;
            _isChangeAttivita = true;
        }

        /// <summary>
        /// Only sets the new flag; SalvaTask then assigns fresh codes to ocol_Corpo[0].
        /// </summary>
        public void NuovoTask()
        {
            _isNew = true;
        }

        /// <summary>
        /// Delegates to Add on the first row with a null argument, so the list must already hold at
        /// least one row.
        /// </summary>
        public void NuovaRigaTask()
        {
            ocol_Corpo[0].Add(null);
        }

        /// <summary>
        /// Saves or deletes the single task in ocol_Corpo[0] in one transaction. bDelete chooses
        /// testPreDelete over testPreSalva; an existing task is deleted, categories first, and,
        /// unless bDelete is true, reinserted.
        /// </summary>
        public bool SalvaTask(bool bDelete)
        {
            TnetSqlCommandCollection tDB;

            //Salva Attivita 
            try
            {
                //Controlla la correttezza degli attributi
                if(bDelete)
                {
                    if (!ocol_Corpo[0].testPreDelete())
                    {
                        return false;
                    }

                }else{
                    if (!ocol_Corpo[0].testPreSalva())
                    {
                        return false;
                    }
                }
                //Creo la collection dei Comandi
                tDB = new TnetSqlCommandCollection();

                if (_isNew)
                {
                    // New tasks are stored with CodiceWmt -99999, the value ApriTask loads with,
                    // and take the row maximum plus one as both codice and nRiga, e.g. maximum 250
                    // gives 251 for both.
                    ocol_Corpo[0].CodiceWmt = -99999;
                    int Max = DB.WF_Mod_Corpo.GetMax() + 1;//codice
                    ocol_Corpo[0].codice = Max;
                    ocol_Corpo[0].nRiga = Max;
                    foreach (clsWF_MCorpo_Categorie cat in ocol_Corpo[0].oCorpo_Cat)
                    {
                        cat.codiceWmc = ocol_Corpo[0].codice;
                    }
                }
                else
                {
                    //salva array se non è nuova                    
                    DB.WF_Mod_Corpo dbWCorpoCat = ocol_Corpo[0].ValorizzaRecordByDB();
                    tDB.AddCommand(DB.WF_Mod_Corpo_Categorie.GetDeleteCommandByTesta(ocol_Corpo[0].codice));
                    tDB.AddCommand(dbWCorpoCat.GetDeleteCommand());
                }
                if (!bDelete)
                {
                    //sempre
                    DB.WF_Mod_Corpo dbWCorpoCat = ocol_Corpo[0].ValorizzaRecordByDB();
                    tDB.AddCommand(dbWCorpoCat.GetInsertCommand());
                    if (ocol_Corpo[0].oCorpo_Cat != null)
                    {
                        foreach (clsWF_MCorpo_Categorie cCat in ocol_Corpo[0].oCorpo_Cat)
                        {
                            if (cCat.codiceWmc == 0)
                            {
                                cCat.codiceWmc = ocol_Corpo[0].codice;
                            }
                            DB.WF_Mod_Corpo_Categorie dbWF_TCorpoCat = cCat.ValorizzaRecordByDB();
                            tDB.AddCommand(dbWF_TCorpoCat.GetInsertCommand());
                        }
                    }
                }
                
                TnetSql.ExecuteTransaction(tDB);
                _isNew = false;
                _isChange = false;
                _isChangeAttivita = false;
                return true;
            }
            catch (Exception f)
            {

                ClsGestioneMessaggi.GeneraErrore(senderStatico, "SalvaTask", f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return false;
            }
        }

        /// <summary>
        /// Rolls back the task at nElement from oCorpoCopy. Without a snapshot the list is replaced
        /// by an empty one and the method returns before clearing the flags; otherwise the fields
        /// are copied back and all three flags are cleared.
        /// </summary>
        public void RipristinaTask(int nElement)
        {
            try
            {
                if (nElement < 0 || ocol_Corpo.Count > nElement)
                {
                    if (oCorpoCopy == null)
                    { 
                        //se non è stato editato
                        //clear dell'oggetto che mi serve per ripristinare la tabella
                        ocol_Corpo = new List<clsWF_MCorpo>();
                        return;
                    }
                    else
                    {
                        ocol_Corpo[nElement].codGruppo = oCorpoCopy.codGruppo;
                        ocol_Corpo[nElement].descrAtt = oCorpoCopy.descrAtt;
                        ocol_Corpo[nElement].email = oCorpoCopy.email;
                        ocol_Corpo[nElement].flgAbiliNote = oCorpoCopy.flgAbiliNote;
                        ocol_Corpo[nElement].flgCancPrevTask = oCorpoCopy.flgCancPrevTask;
                        ocol_Corpo[nElement].flgDistattivo = oCorpoCopy.flgDistattivo;
                        ocol_Corpo[nElement].flgChiusura = oCorpoCopy.flgChiusura;
                        ocol_Corpo[nElement].flgDocuFull = oCorpoCopy.flgDocuFull;
                        ocol_Corpo[nElement].padreId = oCorpoCopy.padreId;
                        ocol_Corpo[nElement].nRiga = oCorpoCopy.nRiga;
                        ocol_Corpo[nElement].nome = oCorpoCopy.nome;
                        // Categories are restored only when the row already has a category list,
                        // which is cleared and refilled from the snapshot's oCorpo_CatClone.
                        if (ocol_Corpo[nElement].oCorpo_Cat != null)
                        {
                            ocol_Corpo[nElement].oCorpo_Cat.Clear();
                            foreach (clsWF_MCorpo_Categorie categoria in oCorpoCopy.oCorpo_CatClone)
                            {
                                ocol_Corpo[nElement].oCorpo_Cat.Add(categoria);
                            }
                            ocol_Corpo[nElement].Clone();
                        }
                    }
                }
                // The flags are cleared even when the index falls outside the list and nothing was
                // restored.
                _isChange = false;
                _isChangeAttivita = false;
                _isNew = false;
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "ReplaceRiga", "ReplaceRiga: " + f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
            }
        }

        #region trigger
        /// <summary>
        /// handler is bound to a method, so it is never null and every call sets _isChange; name is
        /// not used.
        /// </summary>
        protected void OnPropertyChanged(string name)
        {
            PropertyChangedEventHandler handler = oTestata_PropertyChanged;
            if (handler != null)
            {
                _isChange = true;
            }
        }

        /// <summary>
        /// Header changes raise only the general flag, not _isChangeAttivita.
        /// </summary>
        private void oTestata_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
                _isChange = true;
        }

        private void oTestataCatego_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {            
                _isChange = true;
        }


        /// <summary>
        /// Row and row-category changes, and OnAdd from a task row, raise both flags.
        /// </summary>
        private void oCorpo_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _isChangeAttivita = true;
            _isChange = true;
        }

        public void oCorpoCatego_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            _isChangeAttivita = true;
             _isChange = true;
        }

        private void OnAdd_Catego_corpo(object sender, EventArgs e)
        {
             _isChangeAttivita = true;
            _isChange = true;
        }
        #endregion

        /// <summary>
        /// Detaches only the handlers of oTesta, oTesta_Cat and oCorpo; removal through a new
        /// delegate works because delegates with the same target and method compare equal. Objects
        /// in the lists keep their subscriptions, and only oTesta is set to null.
        /// </summary>
        public void Dispose()
        {
            if (oTesta != null)
                oTesta.PropertyChanged -= new PropertyChangedEventHandler(oTestata_PropertyChanged);
            if (oTesta_Cat != null)
                oTesta_Cat.PropertyChanged -= new PropertyChangedEventHandler(oTestataCatego_PropertyChanged);
            if (oCorpo != null)
                oCorpo.PropertyChanged -= new PropertyChangedEventHandler(oCorpo_PropertyChanged);
            oTesta = null;
        }

        #region query
        /// <summary>
        /// Builds a selector list: a placeholder with Codice 0 first, then headers ordered by
        /// wmt_Codice descending with each description prefixed by its code, e.g. code 12 with
        /// description A becomes "12 - A". Returns null after reporting an error.
        /// </summary>
        public List<clsWF_MTesta> GetAllWF_MTesta()
        {
            string Metodo = "GetAllWF_MTesta";
            string Path = GetChiamante(NomeClasse, Metodo);

            try
            {
                WF_Mod_Testa_Collection dbtC = WF_Mod_Testa.GetAllCollection_Ord_Pers("wmt_Codice desc");
                List<clsWF_MTesta> collWfMt = new List<clsWF_MTesta>();
                clsWF_MTesta wfMt= new clsWF_MTesta();
                wfMt.Codice = 0;
                wfMt.Descrizione = "<seleziona elemento>";
                collWfMt.Add(wfMt);
                foreach (WF_Mod_Testa dtrow in dbtC)
                {
                    wfMt = clsWF_MTesta.GetDB(dtrow);
                    wfMt.Descrizione = wfMt.Codice + " - " + wfMt.Descrizione;
                    collWfMt.Add(wfMt);
                }
                return collWfMt;
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return null;
            }
        }

        /// <summary>
        /// Returns every row in the table, unfiltered and with no placeholder; null after reporting
        /// an error.
        /// </summary>
        public List<clsWF_MCorpo> GetAllWF_MCorpo()
        {
            string Metodo = "GetAllWF_MCorpo";
            string Path = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Mod_Corpo_Collection dbWFCollection = DB.WF_Mod_Corpo.GetAllCollection();
                List<clsWF_MCorpo> collWfMt = new List<clsWF_MCorpo>();
                foreach (DB.WF_Mod_Corpo dtrow in dbWFCollection)
                {
                    clsWF_MCorpo wfMc = clsWF_MCorpo.GetDB(dtrow);
                    collWfMt.Add(wfMc);
                }
                return collWfMt;
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return null;
            }
        }

        /// <summary>
        /// Like GetAllWF_MCorpo but with a placeholder row of codice 0 first and rows from
        /// GetAllCollectionTask; errors are reported under the path built from the name
        /// GetAllWF_MCorpo.
        /// </summary>
        public List<clsWF_MCorpo> GetAllWF_Task()
        {
            string Metodo = "GetAllWF_MCorpo";
            string Path = GetChiamante(NomeClasse, Metodo);

            try
            {
                    List<clsWF_MCorpo> collWfMt = new List<clsWF_MCorpo>();
                    clsWF_MCorpo wfMc = new clsWF_MCorpo();
                    wfMc.codice = 0;
                    wfMc.nome = "<seleziona elemento>";
                    collWfMt.Add(wfMc);

                    DB.WF_Mod_Corpo_Collection dbWFCollection = DB.WF_Mod_Corpo.GetAllCollectionTask();
                    foreach (DB.WF_Mod_Corpo dtrow in dbWFCollection)
                    {
                        wfMc = clsWF_MCorpo.GetDB(dtrow);
                        collWfMt.Add(wfMc);
                    }
                    return collWfMt;
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return null;
            }
        }

        /// <summary>
        /// Returns the header categories of every model, not filtered by header; null after
        /// reporting an error.
        /// </summary>
        public List<clsWF_MTesta_Categorie> GetAllWF_MTesta_Categorie()
        {
            string Metodo = "GetAllWF_MTesta_Categorie";
            string Path = GetChiamante(NomeClasse, Metodo);

            try
            {
                DB.WF_Mod_Testa_Categorie_Collection dbWF_TC = DB.WF_Mod_Testa_Categorie.GetAllCollection();
                List<clsWF_MTesta_Categorie> col = new List<clsWF_MTesta_Categorie>();
                foreach (DB.WF_Mod_Testa_Categorie dtrow in dbWF_TC)
                {
                    clsWF_MTesta_Categorie wfTc = clsWF_MTesta_Categorie.GetDB(dtrow);
                    col.Add(wfTc);
                }
                return col;
            }
            catch (Exception f)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                return null;
            }
        }

            /// <summary>
            /// Categories ordered by Descrizione, each copied into a new TestaCategoria with its
            /// code and description; errors are reported under the name GetAllFl_Diff.
            /// </summary>
            public List<TestaCategoria> GetAllCategorie()
            {
                string Metodo = "GetAllFl_Diff";
                string Path = GetChiamante(NomeClasse, Metodo);

                try
                {
                    List<TestaCategoria> col = new List<TestaCategoria>();
                    DB.TestataProspettiva_Collection dbWF_TC = DB.TestataProspettiva.GetAllCollection_Ord("Descrizione");
                    
                    foreach (DB.TestataProspettiva dtrow in dbWF_TC)
                    {
                        TestaCategoria tc = new TestaCategoria(senderStatico);
                        tc.Codice = dtrow.Codice;
                        tc.Descrizione = dtrow.Descrizione;
                        col.Add(tc);
                    }
                    return col;
                }
                catch (Exception f)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                    return null;
                }
            }
            /// <summary>
            /// Each group is copied into a new ClsGruppi with only CodGruppo and DescrizioneEstesa;
            /// null after reporting an error.
            /// </summary>
            public List<ClsGruppi> GetAllGruppi()
            {
                string Metodo = "GetAllGruppi";
                string Path = GetChiamante(NomeClasse, Metodo);

                try
                {
                    List<ClsGruppi> col = new List<ClsGruppi>();
                    DB.Gruppi_Anagrafe_Collection dbWF_TC = DB.Gruppi_Anagrafe.GetAllCollection();
                    foreach (DB.Gruppi_Anagrafe dtrow in dbWF_TC)
                    {
                        ClsGruppi g = new ClsGruppi(senderStatico);
                        g.CodGruppo = dtrow.CodGruppo;
                        g.DescrizioneEstesa = dtrow.DescrizioneEstesa;
                        col.Add(g);
                    }
                    return col;
                }
                catch (Exception f)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                    return null;
                }
            }
            /// <summary>
            /// Only wfe_CodiceEmail is copied into each new ClsWF_Email; null after reporting an
            /// error.
            /// </summary>
            public List<ClsWF_Email> GetAllWfEmail()
            {
                string Metodo = "GetAllWfEmail";
                string Path = GetChiamante(NomeClasse, Metodo);

                try
                {
                    List<ClsWF_Email> col = new List<ClsWF_Email>();
                    DB.WF_Email_Collection dbWF_TC = DB.WF_Email.GetAllCollection();
                    foreach (DB.WF_Email dtrow in dbWF_TC)
                    {
                        ClsWF_Email g = new ClsWF_Email(senderStatico);
                        g.wfe_CodiceEmail = dtrow.wfe_CodiceEmail;
                        col.Add(g);
                    }
                    return col;
                }
                catch (Exception f)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Path, f.ToString(), ClsStrutture.enumTipoErrore.Attenzione);
                    return null;
                }
            }
        #endregion


    }
}
