/*
 * Holds one base table definition in memory: a header (TestaTabellaBase), its visible and hidden
 * field lists (CorpoTabellaBase), and the group and company rights. It drives creating, changing,
 * deleting and querying the dynamic table behind that definition. A typical flow loads the
 * definition with ValorizzaClasseTabellaByCodice or the int constructor and lets the caller edit
 * header and fields, with Sposta renumbering positions. CreaTabellaBase or ModificaTabellaBase
 * then validates with ValidaDati, appends the CodiceDitta and Importato system fields, converts
 * everything to DB objects and hands it to DB.EntityDinamica. Row-level methods build
 * ClsFiltroGenerico lists and validate single column values before inserts and updates, while
 * static members read field definitions and report errors through the shared senderStatico.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsTabellaBase : Cls_Base
    {
        /// <summary>
        /// Class name that GetChiamante combines with each method name to label the error reports.
        /// </summary>
        private const string NomeClasse = "ClsTabellaBase";


        #region Costruttore

        public ClsTabellaBase() { }

        public ClsTabellaBase(object senderPerGestore) : base(senderPerGestore) { }

        #endregion Costruttore

        #region Stato Interno

        /// <summary>
        /// Shared by all instances. Static methods have no senderPerGestore, so they report errors
        /// with this sender, which callers set from outside since it is public.
        /// </summary>
        public static object senderStatico;

        /// <summary>
        /// Header of the table being worked on. Most instance methods read Codice, Descrizione or
        /// Generale from it, so it must be loaded before they are called.
        /// </summary>
        private TestaTabellaBase _testaTabellaBase;
        /// <summary>
        /// Visible fields. This is the list that validation, ordering and the Posizione arithmetic
        /// work on.
        /// </summary>
        private List<CorpoTabellaBase> _corpoTabellaBase;
        /// <summary>
        /// Hidden fields, including the CodiceDitta and Importato system columns added by
        /// AggiungiCampiDiSistema. They are merged after the visible list when the DB field list is
        /// built.
        /// </summary>
        private List<CorpoTabellaBase> _corpoTabellaBaseNonVisibili;
        /// <summary>
        /// Group rights for this table, converted to DB rows when the definition is saved.
        /// </summary>
        private List<ClsDirittiGruppi> listaDirittiGruppi;
        /// <summary>
        /// Company rights for this table and the current company, converted together with the group
        /// rights when saving.
        /// </summary>
        private List<ClsDirittiDitta> listaDirittiDitta;

        /// <summary>
        /// Loads the header, the full field list (visible and hidden together) into CorpoTB, and
        /// the rights for object type T. Unlike ValorizzaClasseTabellaByCodice it leaves
        /// CorpoTBNonVisibili null, so methods that iterate that list need the other loader first.
        /// </summary>
        public ClsTabellaBase(int codiceTabella)
        {
            this.TestataTB = TestaTabellaBase.GetByPk(codiceTabella);
            this.CorpoTB = this.GetListaCampiTabellaByCodice(codiceTabella);
            this.DirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", codiceTabella);
            this.DirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", codiceTabella);
        }
        public TestaTabellaBase TestataTB
        {
            get { return _testaTabellaBase; }
            set { this._testaTabellaBase = value; }
        }
        public List<CorpoTabellaBase> CorpoTB
        {
            get { return this._corpoTabellaBase; }
            set { this._corpoTabellaBase = value; }
        }
        public List<CorpoTabellaBase> CorpoTBNonVisibili
        {
            get { return this._corpoTabellaBaseNonVisibili; }
            set { this._corpoTabellaBaseNonVisibili = value; }
        }
        public List<ClsDirittiGruppi> DirittiGruppi
        {
            get { return this.listaDirittiGruppi; }
            set { this.listaDirittiGruppi = value; }
        }
        public List<ClsDirittiDitta> DirittiDitta
        {
            get { return this.listaDirittiDitta; }
            set { this.listaDirittiDitta = value; }
        }
        #endregion Stato Interno

        #region Metodi Interni

        #region Ricerca Testata Tabella base

        /// <summary>
        /// Maps every DB table header to a TestaTabellaBase in the order of the given column; the
        /// extra false argument goes to the DB layer unchanged. Returns null after reporting any
        /// exception.
        /// </summary>
        public static TestaTabellaBase_Collection GetTestateTabellaBaseOrderBy(string strNomeColonna)
        {
            string NomeMetodo = "GetTestateTabellaBaseOrderBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            DB.Tabelle_Collection listaTabelleDB;
            TestaTabellaBase_Collection listaTestataBF = new TestaTabellaBase_Collection();

            try
            {
                listaTabelleDB = DB.Tabelle.GetAllCollection_Ord(strNomeColonna, false);
                foreach (DB.Tabelle tabellaDB in listaTabelleDB)
                {
                    listaTestataBF.Add(TestaTabellaBase.GetTestataDB(tabellaDB));
                }

                return listaTestataBF;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        /// <summary>
        /// Loads the same headers as GetTestateTabellaBaseOrderBy, then keeps only the table codes
        /// the current user may see. Administrators get the tables tied to the current company,
        /// other users the tables tied to their login and company. bscrittura is passed through to
        /// both lookups.
        /// </summary>
        public static TestaTabellaBase_Collection GetTestateTabellaBaseVisibilityOrderBy(bool bscrittura, string strNomeColonna)
        {
            string NomeMetodo = "GetTestateTabellaBaseOrderBy";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            DB.Tabelle_Collection listaTabelleDB;
            TestaTabellaBase_Collection listaTestataBF = new TestaTabellaBase_Collection();
            TestaTabellaBase_Collection listaTestataBF2 = new TestaTabellaBase_Collection();

            try
            {
                // This load uses the one-argument ordering call; the allowed codes are applied
                // afterwards in memory.
                listaTabelleDB = DB.Tabelle.GetAllCollection_Ord(strNomeColonna);
                foreach (DB.Tabelle tabellaDB in listaTabelleDB)
                {
                    listaTestataBF.Add(TestaTabellaBase.GetTestataDB(tabellaDB));
                }

                if (listaTestataBF == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_EL001, ClsStrutture.enumTipoErrore.Error);
                    return listaTestataBF;
                }

                // No headers at all is reported, and the empty list is returned as it is.
                if (listaTestataBF.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_EL001, ClsStrutture.enumTipoErrore.Error);
                    return listaTestataBF;
                }
                List<int> listaID = null;

                // A null or empty id list from either lookup is reported with its own message code
                // and yields a new empty collection. In that case callers get an empty list rather
                // than the unfiltered one.
                if (ClsFramework.IsAmministratore == true)
                {
                    listaID = DB.Tabelle.GetTabelleBaseAssociateADitta(ClsFramework.CodiceDitta, bscrittura);

                    if (listaID == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_NCC001, ClsStrutture.enumTipoErrore.Error);
                        return new TestaTabellaBase_Collection();
                    }

                    if (listaID.Count == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_NCC001, ClsStrutture.enumTipoErrore.Error);
                        return new TestaTabellaBase_Collection();
                    }
                }
                else
                {
                    listaID = DB.Tabelle.GetTabelleBaseAssociateAUtente(ClsFramework.Login, ClsFramework.CodiceDitta, bscrittura);
                    if (listaID == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_NCLD01, ClsStrutture.enumTipoErrore.Error);
                        return new TestaTabellaBase_Collection();
                    }

                    if (listaID.Count == 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_NCLD01, ClsStrutture.enumTipoErrore.Error);
                        return new TestaTabellaBase_Collection();
                    }
                }

                if (listaID != null)
                {
                    // Keeps the header order of the first load: headers 3, 7, 9 with allowed ids
                    // {9, 3} give 3 then 9. A null Codice makes the cast throw, which ends in the
                    // catch and returns null.
                    foreach (TestaTabellaBase tabellaTB in listaTestataBF)
                    {
                        if (listaID.Contains((int)tabellaTB.Codice) == true)
                        {
                            listaTestataBF2.Add(tabellaTB);
                        }
                    }
                    return listaTestataBF2;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.SYS_NCCLD01, ClsStrutture.enumTipoErrore.Error);
                    return listaTestataBF;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        #endregion Ricerca Testata Tabella base

        #region Elenco Filtri
        /// <summary>
        /// metodo che inserisce il codice della ditta importata se la tabella è di tipo NON generale
        /// di SETTAGGIO STANDARD
        /// </summary>
        /// <returns></returns>
        public List<ClsFiltroGenerico> GetFiltroCodiceDittaImportato(object codiceTabella, string strCodiceDitta, string strImportato)
        {
            string NomeMetodo = "GetFiltroCodiceDittaImportato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Builds the equality filters that restrict a query to one company and one import
                // state. When the table is found and is not general, a filter CodiceDitta =
                // strCodiceDitta is added. The filter Importato = strImportato is added in every
                // case, so a table that is not found still gives a one-item list. Example: a
                // non-general table, company X and import S give [CodiceDitta = X, Importato = S];
                // a general table gives only [Importato = S].
                List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();
                clsTabelle tabella = clsTabelle.GetByPKStatic(codiceTabella);

                if (tabella != null)
                {
                    if (tabella.Generale == false)// se non è generale filtro per ditta
                    {
                        ClsFiltroGenerico valore = new ClsFiltroGenerico();

                        valore.Operatore = "=";
                        valore.Valore = strCodiceDitta;
                        valore.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                        valore.NomeFiltro = "CodiceDitta";

                        ListaFiltri.Add(valore);

                    }
                }

                //Il filtro Importato viene aggiunto anche se la tabella è di tipo generale
                ClsFiltroGenerico valoreImp = new ClsFiltroGenerico();
                valoreImp.Valore = strImportato;
                valoreImp.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                valoreImp.Operatore = "=";
                valoreImp.NomeFiltro = "Importato";
                ListaFiltri.Add(valoreImp);

                return ListaFiltri;

            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public static int GetNumCampiTabellaVisibili_Not_Autoincrement(int? codiceTabella)
        {
            string NomeMetodo = "GetNumCampiTabellaVisibili_Not_Autoincrement";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The count comes straight from the DB layer; -1 signals an exception, so callers
                // must treat negative results as failure rather than as an empty table.
                return DB.CampiTabella.GetNumCampiTabellaVisibili_Not_Autoincrement(codiceTabella);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return -1;
            }
        }

        public static List<ClsFiltroGenerico> ValorizzaFiltriByRecord(List<CorpoTabellaBase> listaChiaveValore, bool bIncludiChiaveDiSistema)
        {
            string NomeMetodo = "ValorizzaFiltriByRecord";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Builds one equality filter per column, typed from the column's letter and valued
                // from ValorePerAlimenta. A null ValorePerAlimenta throws in ToString, which
                // aborts the whole list and returns null.
                List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();
                foreach (CorpoTabellaBase valoreTabella in listaChiaveValore)
                {
                    ClsFiltroGenerico valore = new ClsFiltroGenerico();
                    valore.Tipo = Utility.Tipo.GetTipoGenericByLettera(valoreTabella.Tipo);
                    valore.Operatore = "=";
                    valore.NomeFiltro = valoreTabella.Nome;
                    valore.Valore = valoreTabella.ValorePerAlimenta.ToString();

                    // The CodiceDitta column is left out unless bIncludiChiaveDiSistema is true.
                    // Every other column, Importato included, is always kept.
                    if (bIncludiChiaveDiSistema == true || valoreTabella.Nome != "CodiceDitta")//salto la colonna codice ditta
                    {
                        ListaFiltri.Add(valore);
                    }
                }

                return ListaFiltri;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }


        #endregion Elenco Filtri

        public static CorpoTabellaBase ValorizzaImpostazioniColonna(int codiceTabella, object valoreColonna, string nomeColonna)
        {
            // There is no try here: if no field with this name exists, the null result makes the
            // Tipo check throw to the caller.
            CorpoTabellaBase colonnaCorrente = GetByCodTabellaNomeCampo(codiceTabella, nomeColonna);

            // Date columns store their value as a short date string in the current culture; other
            // types keep the object as given.
            if (colonnaCorrente.Tipo.Equals("D"))
            {
                colonnaCorrente.ValorePerAlimenta = Convert.ToDateTime(valoreColonna).ToShortDateString();
            }
            else
            {
                colonnaCorrente.ValorePerAlimenta = valoreColonna;
            }

            return colonnaCorrente;
        }

        /// <summary>
        /// valzorizza la testa e il corpo in base al codice passato come parametro
        /// e le liste dei dritti gruppi e ditta
        /// </summary>
        /// <param name="iCodiceTabella"></param>
        /// <returns></returns>
        public bool ValorizzaClasseTabellaByCodice(int? iCodiceTabella)
        {
            NomeMetodo = "ValorizzaClasseTabellaByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // TestataTB is replaced with an empty header before the code check. A null or zero
                // code therefore leaves an empty header rather than the one loaded before.
                TestataTB = new TestaTabellaBase(senderPerGestore);

                // Null and 0 are both refused with a message and false.
                if (iCodiceTabella == null || iCodiceTabella == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Codice tabella nullo. Selezionare una tabella di base esistente.", ClsStrutture.enumTipoErrore.Error);
                    return false;
                }

                // Unlike the int constructor, the fields are split here. CorpoTB gets only the
                // visible ones, which ordering and validation use, and CorpoTBNonVisibili gets the
                // hidden ones, where the system columns live.
                this.TestataTB = TestaTabellaBase.GetByPk(iCodiceTabella);
                //GEstisco solo i campi visibili
                this.CorpoTB = GetVisibiliByCodice((int)iCodiceTabella);

                //GEstisco anche i campi non visibili
                this.CorpoTBNonVisibili = GetNotVisibiliByCodice((int)iCodiceTabella);
                // Rights are reloaded for object type T, using the current company for the company
                // rights.
                this.listaDirittiDitta = ClsDirittiDitta.GetDirittiDittaDaOggetto(ClsFramework.CodiceDitta, "T", Convert.ToInt32(iCodiceTabella));
                this.listaDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaOggetto("T", Convert.ToInt32(iCodiceTabella));
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        #region Ordinamento righe tabella base


        public bool Sposta(int iPosizioneCorrente, ClsStrutture.enumDirezioni direzione)
        {
            NomeMetodo = "Sposta";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Sorts the visible list by Posizione first, because neighbours are found by list
                // index rather than by value. Moving SU swaps the field's position with the
                // previous one; any other direction swaps it with the next one. Example: with
                // positions 1, 3, 5, moving 5 up gives the field at 5 the value 3 and the field at
                // 3 the value 5. At the edge of the list the neighbour is the field itself, so
                // nothing changes and true is still returned.
                if (this.OrdinaCorpoByPosizione())
                {
                    if (direzione == ClsStrutture.enumDirezioni.SU)
                    {
                        int iMaxPosizioneMinore;
                        iMaxPosizioneMinore = GetMaxPosizioneMinoreDiCorrente(iPosizioneCorrente);
                        // A neighbour position of 0 is treated as no target and returns false
                        // without changes.
                        if (iMaxPosizioneMinore != 0)
                        {
                            if (iMaxPosizioneMinore != iPosizioneCorrente)
                            {
                                // The else keeps a field that was just given the current position
                                // from being swapped back later in the same pass.
                                foreach (CorpoTabellaBase tabella in this._corpoTabellaBase)
                                {
                                    if (tabella.Posizione == iMaxPosizioneMinore)
                                    {
                                        tabella.Posizione = iPosizioneCorrente;
                                    }
                                    else
                                    {
                                        if (tabella.Posizione == iPosizioneCorrente)
                                        {
                                            tabella.Posizione = iMaxPosizioneMinore;
                                        }
                                    }
                                }
                            }
                            return true;
                        }
                        return false;
                    }
                    else
                    {
                        int iMinPosizioneMaggiore;
                        iMinPosizioneMaggiore = this.GetMinPosizioneMaggioreDiCorrente(iPosizioneCorrente);
                        // Moving down has no zero check; the swap happens only when the next
                        // position differs from the current one.
                        if (iMinPosizioneMaggiore != iPosizioneCorrente)
                        {
                            foreach (CorpoTabellaBase tabella in this._corpoTabellaBase)
                            {
                                if (tabella.Posizione == iPosizioneCorrente)
                                {
                                    tabella.Posizione = iMinPosizioneMaggiore;
                                }
                                else
                                {
                                    if (tabella.Posizione == iMinPosizioneMaggiore)
                                    {
                                        tabella.Posizione = iPosizioneCorrente;
                                    }
                                }
                            }
                        }
                        return true;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Ordinamento errato.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        public bool Sposta(int iPosizioneOrigine, int iPosizioneDestinazione, ClsStrutture.enumDirezioni direzione)
        {
            NomeMetodo = "Sposta";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.OrdinaCorpoByPosizione())
                {
                    // Moves one field to a target position and shifts the fields in between by
                    // one, so the positions stay contiguous. With SU the field at the origin takes
                    // the destination, and every other field with destination ≤ position ≤ origin
                    // moves up one number: 1, 2, 3, 4 with origin 4 and destination 2 give 4→2,
                    // 2→3, 3→4. Otherwise the shift goes the other way: origin 2 and destination 4
                    // give 2→4, 3→2, 4→3. Equal origin and destination return false.
                    if (iPosizioneDestinazione != 0)
                    {
                        if (iPosizioneOrigine != iPosizioneDestinazione)
                        {
                            if (direzione == ClsStrutture.enumDirezioni.SU)
                            {
                                foreach (CorpoTabellaBase tabella in this._corpoTabellaBase)
                                {
                                    if (tabella.Posizione == iPosizioneOrigine)
                                    {
                                        tabella.Posizione = iPosizioneDestinazione;
                                    }
                                    else
                                    {
                                        if (tabella.Posizione >= iPosizioneDestinazione && tabella.Posizione <= iPosizioneOrigine)
                                        {
                                            tabella.Posizione = tabella.Posizione + 1;
                                        }
                                    }
                                }
                            }
                            else
                            {
                                foreach (CorpoTabellaBase tabella in this._corpoTabellaBase)
                                {
                                    if (tabella.Posizione == iPosizioneOrigine)
                                    {
                                        tabella.Posizione = iPosizioneDestinazione;
                                    }
                                    else
                                    {
                                        if (tabella.Posizione <= iPosizioneDestinazione && tabella.Posizione >= iPosizioneOrigine)
                                        {
                                            tabella.Posizione = tabella.Posizione - 1;
                                        }
                                    }
                                }
                            }
                            return true;
                        }
                        return false;
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Ordinamento errato.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }


        #region Aggiornamento da Gestionale

        public bool AllineaGestionale(string ValoreFiltroChiave, bool bTestEsistenza, out string sErrore)
        {
            NomeMetodo = "AllineaGestionale";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Errors are returned in sErrore rather than sent to the message manager. sErrore
                // is set before any check, so the out parameter is assigned on every path and
                // stays empty on success.
                bool success = true;

                sErrore = string.Empty;
                string sAzBusiness = string.Empty;
                //Verifico che la tabella sia atta a questo scopo, cioè non ci dovrebbero essere dei campi autoincrement
                foreach (CorpoTabellaBase c in this._corpoTabellaBase)
                {
                    // A table with any autoincrement field cannot be aligned. The first such field
                    // ends the scan with error TAB_GBC_064 naming the table.
                    if (c.Autoincrementante.Equals("S"))
                    {
                        sErrore = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.TAB_GBC_064, TestataTB.Descrizione);
                        success = false;
                        break;
                    }
                }
                if (success == true)
                {
                    // The framework company must map to a business company; its AziendaBusiness is
                    // passed as text to AggiornaDaGestionale.
                    ClsBusDitte clBusDitte = ClsBusDitte.GetByDittaBed(ClsFramework.CodiceDitta);
                    if (clBusDitte == null)
                    {
                        sErrore = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.TAB_GBC_053, ClsFramework.CodiceDitta);
                        success = false;
                    }
                    else
                    {
                        sAzBusiness = clBusDitte.AziendaBusiness.ToString();
                    }
                }
                if (success == true)
                {
                    ClsFiltroGenerico fDitta = new ClsFiltroGenerico();
                    fDitta.Operatore = "=";
                    fDitta.Valore = ClsFramework.CodiceDitta;
                    fDitta.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                    fDitta.NomeFiltro = "CodiceDitta";
                    ClsFiltroGenerico fImp = new ClsFiltroGenerico();
                    fImp.Valore = "S";
                    fImp.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                    fImp.Operatore = "=";
                    fImp.NomeFiltro = "Importato";
                    List<ClsFiltroGenerico> Filtri = new List<ClsFiltroGenerico>();
                    // The filters passed on always include Importato = S. When Generale is N they
                    // also include CodiceDitta = current company.
                    Filtri.Add(fImp);
                    if (TestataTB.Generale == "N")
                    {
                        Filtri.Add(fDitta);
                    }
                    // The DB header is rebuilt from the in-memory header, so AggiornaDaGestionale
                    // sees unsaved changes to it. The flag returned and sErrore come straight from
                    // that call.
                    DB.Tabelle tabellaDB = new DB.Tabelle()
                    {
                        Codice = this.TestataTB.Codice,
                        CaricamentoAutomaticoDatiInCategorie = this.TestataTB.CaricamentoAutomaticoDatiInCategorie,
                        CodiceOggettoBus = this.TestataTB.CodiceOggettoBus,
                        Descrizione = this.TestataTB.Descrizione,
                        Generale = this.TestataTB.Generale,
                        Schedulazione = this._testaTabellaBase.Schedulazione,
                        IdentificativoAssociazioneMultipla = this._testaTabellaBase.IdentificativoAssociazioneMultipla
                    };
                    success = tabellaDB.AggiornaDaGestionale(sAzBusiness, ClsFramework.CodiceDitta, ValoreFiltroChiave, Filtri, bTestEsistenza, out sErrore);
                }

                return success;
            }
            catch (Exception Errore)
            {
                // Exceptions become a GENERIC_ERR description in sErrore and false.
                sErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.GENERIC_ERR, Errore.ToString());
                return false;
            }

        }

        #endregion

        #region Funzioni Interne

        private bool OrdinaCorpoByPosizione()
        {
            string NomeMetodo = "OrdinaCorpoByPosizione";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Sorts only when the list is not already strictly increasing. It removes the
                // smallest Posizione n times into a new list, with n taken once from the original
                // count: 3, 1, 2 becomes 1, 2, 3. The new list replaces the field, and the old
                // list is emptied by the removals, so references to the old CorpoTB held elsewhere
                // see an empty list.
                if (this.ValidaOrdinamentoLista() == false)
                {
                    List<CorpoTabellaBase> CorpoTabellaBaseTemp = new List<CorpoTabellaBase>();
                    for (int i = 0, n = this._corpoTabellaBase.Count; i < n; i++)
                    {
                        CorpoTabellaBase tabellaBase = this.GetMinPosizione();
                        if (tabellaBase != null)
                        {
                            this._corpoTabellaBase.Remove(tabellaBase);
                            CorpoTabellaBaseTemp.Add(tabellaBase);
                        }
                    }
                    this._corpoTabellaBase = CorpoTabellaBaseTemp;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private CorpoTabellaBase GetMinPosizione()
        {
            string NomeMetodo = "GetMinPosizione";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Scans for the smallest Posizione, starting from a new empty CorpoTabellaBase,
                // which is what comes back for an empty list. With equal positions the first one
                // in list order wins, because the comparison is strict.
                CorpoTabellaBase tabella = new CorpoTabellaBase();
                int iValore = int.MaxValue;
                foreach (CorpoTabellaBase tabellaCorpo in this._corpoTabellaBase)
                {
                    if (tabellaCorpo.Posizione < iValore)
                    {
                        iValore = Convert.ToInt32(tabellaCorpo.Posizione);
                        tabella = tabellaCorpo;
                    }
                }
                return tabella;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        private int GetMinPosizioneMaggioreDiCorrente(int iPosizioneCorrente)
        {
            string NomeMetodo = "GetMinPosizioneMaggioreDiCorrente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Finds the field at the current position and returns the position of the one
                // after it in list order, so the list must be sorted first. The last field returns
                // its own position, and a position not present returns 1.
                for (int i = 0; i < this._corpoTabellaBase.Count(); i++)
                {
                    if (this._corpoTabellaBase[i].Posizione == iPosizioneCorrente)
                    {
                        if (i + 1 < this._corpoTabellaBase.Count())
                        {
                            return Convert.ToInt32(this._corpoTabellaBase[i + 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }

                return 1;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return 1;
            }
        }

        private int GetMaxPosizioneMinoreDiCorrente(int iPosizioneCorrente)
        {
            string NomeMetodo = "GetMaxPosizioneMinoreDiCorrente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Mirror of GetMinPosizioneMaggioreDiCorrente: it returns the previous field's
                // position, its own position for the first field, and 1 when the position is not
                // found. Example: sorted 2, 4, 7 with current 4 gives 2; current 2 gives 2.
                for (int i = 0; i < this._corpoTabellaBase.Count(); i++)
                {
                    if (this._corpoTabellaBase[i].Posizione == iPosizioneCorrente)
                    {
                        if (i > 0)
                        {
                            return Convert.ToInt32(this._corpoTabellaBase[i - 1].Posizione);
                        }
                        else
                        {
                            return iPosizioneCorrente;
                        }
                    }
                }

                return 1;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return 1;
            }
        }

        #endregion Funzioni Interne
        #endregion Ordinamento righe tabella base

        #region Metodi Controllo

        public bool IsNomeCampoTabellaUnivoco(string nomeCampo)
        {
            string NomeMetodo = "IsNomeCampoTabellaUnivoco";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            int conteggio = 0;
            try
            {
                // Counts the fields carrying exactly this name (case-sensitive Equals). The name
                // is unique when it appears at most once, so a field checking its own name counts
                // 1 and passes.
                foreach (CorpoTabellaBase CorpoTB in _corpoTabellaBase)
                {
                    if (CorpoTB.Nome.Equals(nomeCampo))
                    {
                        conteggio++;
                    }
                }

                if (conteggio > 1)
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        public bool IsChiavePrimariaUnivoca()
        {
            string NomeMetodo = "IsChiavePrimariaUnivoca";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            int iCount = 0;
            try
            {
                // Counts the visible fields marked S as primary key and fails only above two, so
                // one or two key fields pass.
                foreach (CorpoTabellaBase CorpoTB in _corpoTabellaBase)
                {
                    if (CorpoTB.ChiavePrimaria.Equals("S"))
                    {
                        iCount++;
                    }
                }

                if (iCount > 2)
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private bool IsNomeTabellaBaseDuplicato(string descrizioneTabella)
        {
            string NomeMetodo = "IsNomeTabellaBaseDuplicato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Any stored table with the same description counts as a duplicate, including the
                // one being edited, which is why ValidaTestaTabellaBase calls this only for
                // insertions.
                if (DB.Tabelle.GetByDescrizione(descrizioneTabella) != null)
                {
                    return true;
                }
                return false;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private void AggiungiCampiDiSistema()
        {
            // Non-general tables (Generale N) get a hidden CodiceDitta column: text, 15 long,
            // required, part of the primary key, with a single space as default. It is added only
            // when the hidden list has no field with exactly that name, so a second call after a
            // reload does not duplicate it.
            if (_testaTabellaBase.Generale == "N")
            {
                if (this.EsiteCampoSistema("CodiceDitta") == false)
                {
                    CorpoTabellaBase CampoCodiceDitta = new CorpoTabellaBase();
                    CampoCodiceDitta.Autoincrementante = ClsBoolean.GetString(false);
                    CampoCodiceDitta.ChiavePrimaria = ClsBoolean.GetString(true);
                    CampoCodiceDitta.CodCampo = null;
                    CampoCodiceDitta.CodTabella = null;
                    CampoCodiceDitta.Lunghezza = (short)15;
                    CampoCodiceDitta.Metadato = null;
                    CampoCodiceDitta.Nome = "CodiceDitta";
                    CampoCodiceDitta.Obbligatorio = ClsBoolean.GetString(true);
                    CampoCodiceDitta.Posizione = this.GetMaxPosizioneInCorpoTB() + 1;
                    CampoCodiceDitta.Tipo = "A";
                    CampoCodiceDitta.Univoco = ClsBoolean.GetString(false);
                    CampoCodiceDitta.ValDefault = " ";
                    CampoCodiceDitta.Visibile = ClsBoolean.GetString(false);

                    // The hidden list may be null, for example after the int constructor, so it is
                    // created on demand.
                    if (this._corpoTabellaBaseNonVisibili == null)
                    {
                        _corpoTabellaBaseNonVisibili = new List<CorpoTabellaBase>();
                    }
                    _corpoTabellaBaseNonVisibili.Add(CampoCodiceDitta);
                }
            }

            // Every table gets a hidden one-character Importato column, required, not a key, with
            // N as default. Its position is one past the largest visible position: visible
            // positions up to 4 give 5.
            if (this.EsiteCampoSistema("Importato") == false)
            {
                CorpoTabellaBase CampoImportato = new CorpoTabellaBase();
                CampoImportato.Autoincrementante = ClsBoolean.GetString(false);
                CampoImportato.ChiavePrimaria = ClsBoolean.GetString(false);
                CampoImportato.CodCampo = null;
                CampoImportato.CodTabella = null;
                CampoImportato.Lunghezza = (short)1;
                CampoImportato.Metadato = null;
                CampoImportato.Nome = "Importato";
                CampoImportato.Obbligatorio = ClsBoolean.GetString(true);
                CampoImportato.Posizione = this.GetMaxPosizioneInCorpoTB() + 1;
                CampoImportato.Tipo = "A";
                CampoImportato.Univoco = ClsBoolean.GetString(false);
                CampoImportato.ValDefault = "N";
                CampoImportato.Visibile = ClsBoolean.GetString(false);

                if (this._corpoTabellaBaseNonVisibili == null)
                {
                    _corpoTabellaBaseNonVisibili = new List<CorpoTabellaBase>();
                }
                _corpoTabellaBaseNonVisibili.Add(CampoImportato);
            }
        }

        /// <summary>
        /// Maximum position stored in the database for this table, as opposed to
        /// GetMaxPosizioneInCorpoTB, which reads only the in-memory visible list.
        /// </summary>
        public int GetMaxPosizioneDB()
        {
            return DB.CampiTabella.GetPosizioneMassima(TestataTB.Codice);
        }

        public int GetMaxPosizioneInCorpoTB()
        {
            // Starts at 0, so an empty list gives 0 and a field placed at max + 1 gets position 1.
            int iMaxPosizione = 0;

            foreach (CorpoTabellaBase corpo in this._corpoTabellaBase)
            {
                if (corpo.Posizione > iMaxPosizione)
                {
                    iMaxPosizione = Convert.ToInt32(corpo.Posizione);
                }
            }

            return iMaxPosizione;
        }

        private bool EsiteCampoSistema(string nomeCampoSistema)
        {
            // A null list means no system field has been added yet. Name matching is exact and
            // case-sensitive.
            if (_corpoTabellaBaseNonVisibili == null)
            {
                return false;
            }

            foreach (CorpoTabellaBase colonna in _corpoTabellaBaseNonVisibili)
            {
                if (colonna.Nome.Equals(nomeCampoSistema))
                {
                    return true;
                }
            }

            return false;
        }

        #endregion Metodi Controllo

        #region Metodi Validazione ClsTabella

        private bool ValorizzaDB_ByClsTabellaBase(Utility.ClsStrutture.enumOperazione operazione, out DB.Tabelle tabella, out List<DB.CampiTabella> lstCampiTabella, out List<DB.DirittiGruppi> lstDirittiGruppi, out List<DB.DirittiDitta> lstDirittiDitta)
        {
            string NomeMetodo = "ValorizzaDB_ByClsTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The out values are cleared first, so they are assigned even when an exception
                // jumps to the catch. True means only that no exception was thrown: a null header
                // from GetTestataDB is passed on as it is. The rights lists are converted from the
                // in-memory lists loaded with the definition.
                tabella = null;
                lstCampiTabella = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;

                tabella = GetTestataDB(operazione);
                lstCampiTabella = this.GetListaCampiTabellaByTabellaBase();
                lstDirittiGruppi = ClsDirittiGruppi.GetListaDirittiGruppiByBF(this.listaDirittiGruppi);
                lstDirittiDitta = ClsDirittiDitta.GetListaDirittiDittaByBF(this.listaDirittiDitta);
                return true;
            }
            catch (Exception Errore)
            {
                tabella = null;
                lstCampiTabella = null;
                lstDirittiDitta = null;
                lstDirittiGruppi = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private DB.Tabelle GetTestataDB(Utility.ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "GetTestataDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // INSERIMENTO builds a new DB header with a fresh code from GetProgressivo. If a
                // table with the same description already exists, this is reported and null is
                // returned.
                if (operazione == ClsStrutture.enumOperazione.INSERIMENTO)
                {
                    if (EsisteTabellaBase(_testaTabellaBase.Descrizione))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "La tabella " + TestataTB.Descrizione + "esiste già nel db.", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return null;
                    }
                    else
                    {
                        return new DB.Tabelle()
                        {
                            Codice = DB.Tabelle.GetProgressivo(),
                            Descrizione = _testaTabellaBase.Descrizione,
                            CaricamentoAutomaticoDatiInCategorie = _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie,
                            CodiceOggettoBus = _testaTabellaBase.CodiceOggettoBus,
                            Generale = _testaTabellaBase.Generale,
                            Schedulazione = _testaTabellaBase.Schedulazione,
                            IdentificativoAssociazioneMultipla = _testaTabellaBase.IdentificativoAssociazioneMultipla
                        };
                    }
                }
                else
                {
                    // ELIMINAZIONE only needs the stored row to identify the table, so the row is
                    // loaded by code and left unchanged.
                    if (operazione == ClsStrutture.enumOperazione.ELIMINAZIONE)
                    {
                        return DB.Tabelle.GetByPk(_testaTabellaBase.Codice);
                    }
                    else
                    {
                        if (operazione == ClsStrutture.enumOperazione.MODIFICA)
                        {
                            // MODIFICA loads the stored row and overwrites its editable fields
                            // with the in-memory header. A code that is not found makes these
                            // assignments throw, which is reported and gives null. Any other
                            // operation returns null.
                            DB.Tabelle tabella = DB.Tabelle.GetByPk(_testaTabellaBase.Codice);
                            tabella.Descrizione = _testaTabellaBase.Descrizione;
                            tabella.CaricamentoAutomaticoDatiInCategorie = _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie;
                            tabella.CodiceOggettoBus = _testaTabellaBase.CodiceOggettoBus;
                            tabella.Generale = _testaTabellaBase.Generale;
                            tabella.Schedulazione = _testaTabellaBase.Schedulazione;
                            tabella.IdentificativoAssociazioneMultipla = _testaTabellaBase.IdentificativoAssociazioneMultipla;
                            return tabella;
                        }
                        else
                        {
                            return null;
                        }
                    }
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        private bool EsisteTabellaBase(string descrizioneTabella)
        {
            string NomeMetodo = "Esiste";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null or blank description never counts as existing, so it does not block an
                // insert here; null and empty descriptions are refused earlier by
                // ValidaTestaTabellaBase.
                if (descrizioneTabella == null || descrizioneTabella.Trim().Equals(string.Empty))
                {
                    return false;
                }

                if (DB.Tabelle.GetByDescrizione(descrizioneTabella) == null)
                {
                    return false;
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }
        public bool IsTabellaEsistente(string nomeTabella)
        {
            string NomeMetodo = "IsTabellaEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Asks the dynamic layer whether a physical table with this name exists. An
                // exception gives false, the same answer as a missing table.
                return DB.EntityDinamica.IsTabellaEsistente(nomeTabella);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private List<DB.CampiTabella> GetListaCampiTabellaByTabellaBase()
        {
            string NomeMetodo = "GetListaCampiTabellaByTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Adds the visible fields first, then the hidden ones not already in the list;
                // Contains relies on DB.CampiTabella's equality. CorpoTBNonVisibili must not be
                // null, otherwise the loop throws and the method returns null.
                List<DB.CampiTabella> ListaCampiTabella = new List<DB.CampiTabella>();

                foreach (CorpoTabellaBase Corpo in this.CorpoTB)
                {
                    DB.CampiTabella campo = GetCampiTabellaDB(Corpo);
                    ListaCampiTabella.Add(campo);
                }

                foreach (CorpoTabellaBase CorpoNonVisibile in this.CorpoTBNonVisibili)
                {
                    DB.CampiTabella campo = GetCampiTabellaDB(CorpoNonVisibile);
                    if (ListaCampiTabella.Contains(campo) == false)
                    {
                        ListaCampiTabella.Add(campo);
                    }
                }

                return ListaCampiTabella;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        private DB.CampiTabella GetCampiTabellaDB(CorpoTabellaBase campiTabellaBF)
        {
            string NomeMetodo = "GetCampiTabellaDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Copies one in-memory field definition to a DB field. Null in gives null out, and
            // GetListaCampiTabellaByTabellaBase will then hold that null.
            if (campiTabellaBF == null)
            {
                return null;
            }

            DB.CampiTabella campo = new DB.CampiTabella();

            campo.CodTabella = campiTabellaBF.CodTabella;
            campo.CodCampo = campiTabellaBF.CodCampo;
            campo.Posizione = campiTabellaBF.Posizione;
            campo.Nome = campiTabellaBF.Nome;
            campo.Tipo = campiTabellaBF.Tipo;
            campo.Lunghezza = campiTabellaBF.Lunghezza;
            campo.ChiavePrimaria = campiTabellaBF.ChiavePrimaria;
            campo.CampoOggettoBus = campiTabellaBF.CampoOggettoBus;

            // A default of * is not stored literally: it is replaced by a fixed date, parsed and
            // written back as a short date string in the current culture.
            if (campiTabellaBF.ValDefault == "*")
            {
                campo.ValDefault = DateTime.Parse("01/01/1800").ToShortDateString();
            }
            else
            {
                campo.ValDefault = campiTabellaBF.ValDefault;
            }
            campo.Univoco = campiTabellaBF.Univoco;
            campo.Obbligatorio = campiTabellaBF.Obbligatorio;
            campo.Visibile = campiTabellaBF.Visibile;
            campo.Autoincrementante = campiTabellaBF.Autoincrementante;
            campo.Metadato = campiTabellaBF.Metadato;

            return campo;
        }

        public bool IsCampoCancellabile(string codiceCampo, out string elencoCat)
        {
            string NomeMetodo = "IsCampoCancellabile";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // The field code must be numeric text, otherwise Convert.ToInt32 throws to the caller,
            // since there is no try here. The field can be deleted only when no category text
            // comes back; that text is returned in elencoCat for messages.
            elencoCat = DB.EntityDinamica.GetCategorieAssociateAlCampoTabellaBase(Convert.ToInt32(codiceCampo), TestataTB.Codice);

            if (elencoCat == string.Empty)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        #endregion Metodi Validazione ClsTabella

        #region Creazione e Modifica Tabella Base

        public bool CreaTabellaBase()
        {
            string NomeMetodo = "CreaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // The order matters. Validation runs on the user's fields first, then the system
            // columns are appended to the hidden list, then everything is converted and created in
            // one DB call. Because the system columns go to the hidden list, which
            // ValidaListaCorpoTabellaBase does not scan, the rule rejecting the names CodiceDitta
            // and Importato does not touch them.
            if (this.ValidaDati(ClsStrutture.enumOperazione.INSERIMENTO) == false)
            {
                return false;
            }

            this.AggiungiCampiDiSistema();

            DB.Tabelle tabella = new DB.Tabelle();
            List<DB.CampiTabella> listaCampiTabella = new List<DB.CampiTabella>();
            List<DB.DirittiDitta> listaDirittiDitta = new List<DB.DirittiDitta>();
            List<DB.DirittiGruppi> listaDirittiGruppi = new List<DB.DirittiGruppi>(); ;

            if (this.ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.INSERIMENTO, out tabella, out listaCampiTabella, out listaDirittiGruppi, out listaDirittiDitta))
            {
                string sErrore = string.Empty;

                // A failed creation is reported with the DB layer's message when it gives one,
                // otherwise with a generic text.
                if (DB.EntityDinamica.CreaNuovaTabellaBase(tabella, listaCampiTabella, listaDirittiGruppi, listaDirittiDitta, out sErrore)==false)
                {
                    if (sErrore.Equals(string.Empty) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, sErrore , ClsStrutture.enumTipoErrore.GeneraErrore);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Errore in creazione tabella base.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    }
                    return false;
                }
            }
            else
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Valida la possibilità di eliminare la tabella corrente
        /// verificando se è in uso in qualche categoria;
        /// restituisce il numero dei record presenti nella tabella
        /// </summary>
        /// <returns></returns>
        public bool ValidaEliminazione(out int numeroRecordInteressati)
        {
            string NomeMetodo = "ValidaEliminazione";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null table code returns false with no message and zero records.
                if (this.TestataTB.Codice != null)
                {
                    // Points CorpoCategoria's shared sender at this object's sender before calling
                    // its static count.
                    CorpoCategoria.senderStatico = senderPerGestore;
                    //Se esiste un valore non nullo questo significa che esiste qualche categoria che utilizza dei campi di questa tabella 
                    // e che quindi non posso eliminare la tabella corrente.  
                    if (CorpoCategoria.GetCountByCodiceTabellaBase(TestataTB.Codice) > 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Impossibile cancellare la Tabella. Essa ha dei campi che sono referenziati in alcune Categorie", ClsStrutture.enumTipoErrore.NonCancellabile);
                        numeroRecordInteressati = 0;
                        return false;
                    }
                }
                else
                {
                    numeroRecordInteressati = 0;
                    return false;
                }

                List<ClsFiltroGenerico> ListFiltro = new List<ClsFiltroGenerico>();
                // An empty filter list reads every row of the dynamic table; the row count becomes
                // numeroRecordInteressati, and a failed read counts as 0 while still returning
                // true.
                DataTable dtb = GetTabellaBase(false, ListFiltro, " AND ");

                if (dtb != null)
                {
                    numeroRecordInteressati = dtb.Rows.Count;
                }
                else
                {
                    numeroRecordInteressati = 0;
                }


                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                numeroRecordInteressati = 0;
                return false;
            }
        }

        public bool EliminaTabellaBase(bool bForzaEliminazione)
        {
            bool successo = true;
            string NomeMetodo = "EliminaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Tabelle tabella = new DB.Tabelle();
                List<DB.CampiTabella> listaCampiTabella = new List<DB.CampiTabella>();
                List<DB.DirittiGruppi> listaDirittiGruppi = new List<DB.DirittiGruppi>();
                List<DB.DirittiDitta> listaDirittiDitta =  new List<DB.DirittiDitta>();

                // Loads the stored header and converts the current field and rights lists, then
                // lets the dynamic layer drop the table; bForzaEliminazione is passed through
                // unchanged. A failure with an empty message is not reported here and only returns
                // false.
                if (ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.ELIMINAZIONE, out tabella, out listaCampiTabella, out listaDirittiGruppi, out listaDirittiDitta))
                {
                    string sErrore = string.Empty;

                    if (DB.EntityDinamica.EliminaTabellaBase(bForzaEliminazione, tabella, listaCampiTabella, listaDirittiDitta, listaDirittiGruppi, out sErrore)==false)
                    {
                        if (sErrore.Equals(string.Empty) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                        }
                        successo = false;
                    }
                }
                else
                {
                    successo = false;
                }

                return successo;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        public bool ModificaTabellaBase()
        {
            string NomeMetodo = "ModificaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Same sequence as CreaTabellaBase, but with MODIFICA. The duplicate-name and
            // reserved-name checks are skipped, and the stored header is updated instead of
            // created. System columns are added only if the hidden list does not already contain
            // them.
            if (ValidaDati(ClsStrutture.enumOperazione.MODIFICA) == false)
            {
                return false;
            }

            this.AggiungiCampiDiSistema();

            DB.Tabelle tabella = new DB.Tabelle();
            List<DB.CampiTabella> listaCampiTabella = new List<DB.CampiTabella>();

            List<DB.DirittiDitta> listaDirittiDitta = new List<DB.DirittiDitta>();
            List<DB.DirittiGruppi> listaDirittiGruppi = new List<DB.DirittiGruppi>(); ;

            if (this.ValorizzaDB_ByClsTabellaBase(ClsStrutture.enumOperazione.MODIFICA, out tabella, out listaCampiTabella, out listaDirittiGruppi, out listaDirittiDitta))
            {
                string sErrore = string.Empty;

                if (DB.EntityDinamica.ModificaTabellaBase(tabella, listaCampiTabella, listaDirittiGruppi, listaDirittiDitta, out sErrore)==false)
                {
                    if (sErrore.Equals(string.Empty) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Errore in creazione tabella base.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    }
                    return false;
                }
            }
            else
            {
                return false;
            }
            return true;
        }
        #endregion Creazione e Modifica Tabella Base

        #region Gestione Tabella Dinamica

        public int InsertTabDinamicaTabellaBase(List<ClsValoriCorpoTabellaBase> lstValori, bool bTestEsistenza)
        {
            string NomeMetodo = "InsertTabDinamicaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Values are converted to DB form, each one carrying its field definition, and a
                // null Codice converts to 0. The result is the count from the dynamic layer, or -1
                // after an exception; bTestEsistenza is passed through.
                List<DB.ClsValoriCorpoTabellaBase> listaValoriDB = GetListaValoriCorpoTabBaseDB(lstValori);

                return DB.EntityDinamica.InsertTabDinamicaTabelleBase(Convert.ToInt32(TestataTB.Codice), listaValoriDB, bTestEsistenza);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return -1;
            }
        }

        private DB.ClsValoriCorpoTabellaBase GetValoriCorpoTabBaseDB(ClsValoriCorpoTabellaBase valoreBF)
        {
            // Pairs the raw value with the DB copy of its field definition, so the * default rule
            // of GetCampiTabellaDB also applies here.
            DB.ClsValoriCorpoTabellaBase valoreDB = new DB.ClsValoriCorpoTabellaBase();
            valoreDB.Valore = valoreBF.Valore;
            valoreDB.RecordCampiTabella = GetCampiTabellaDB(valoreBF.CorpoTabellaBase);
            return valoreDB;
        }
        private List<DB.ClsValoriCorpoTabellaBase> GetListaValoriCorpoTabBaseDB(List<ClsValoriCorpoTabellaBase> lstValoreBF)
        {
            List<DB.ClsValoriCorpoTabellaBase> listaValoriDB = new List<DB.ClsValoriCorpoTabellaBase>();
            foreach (ClsValoriCorpoTabellaBase valoreBF in lstValoreBF)
            {
                DB.ClsValoriCorpoTabellaBase valoreDB = GetValoriCorpoTabBaseDB(valoreBF);
                listaValoriDB.Add(valoreDB);
            }
            return listaValoriDB;
        }

        public int UpdateTabDinamicaTabellaBase(int iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            string NomeMetodo = "UpdateTabDinamicaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The table comes from the header's Codice, and lstFiltri selects the rows to
                // change. The result is the DB layer's count, or -1 after an exception.
                List<DB.ClsValoriCorpoTabellaBase> listaValoriDB = GetListaValoriCorpoTabBaseDB(lstValori);

                return DB.EntityDinamica.UpdateTabDinamica(Convert.ToInt32(TestataTB.Codice), listaValoriDB, lstFiltri);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return -1;
            }
        }

        public int DeleteTabDinamicaTabelleBase(List<ClsFiltroGenerico> lstFiltri)
        {

            string NomeMetodo = "DeleteTabDinamicaTabelleBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Deletes the rows of this table matching lstFiltri. The result is the DB layer's
                // count, or -1 after an exception.
                return DB.EntityDinamica.DeleteTabDinamicaTabBase(Convert.ToInt32(TestataTB.Codice), lstFiltri);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return -1;
            }

        }

        /// <summary>
        /// Usata per recuperare records da associare a category e attached doc<br />
        /// se fornita una tabella, la colonna, gestisce anche la tb multifile
        /// </summary>
        /// <param name="iTop"></param>
        /// <param name="lstFiltro"></param>
        /// <param name="strFiltroAndOr"></param>
        /// <param name="idCategoria">l'id della categoria per cui si sta eseguendo la ricerca</param>
        /// <param name="CampoSelectDistinct">il campo da cui si vuole recuperare la distinct</param>
        /// <param name="KeyDinanamica">se gia non presente nel folder, la key della dynamic table in cui ce la stiamo associando</param>
        /// <returns></returns>
        public DataTable GetTabellaBaseAssociazione(int iTop, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, int idCategoria, int idDocumento, string CampoSelectDistinct = "", Guid KeyDinanamica = default(Guid), string statoDocumento = "", bool bCount = false)
        {
            string NomeMetodo = "GetTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A header without a code, or with code 0, is refused before any query.
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.TAB_GBC_066, ClsStrutture.enumTipoErrore.Error);
                    return null;
                }

                DataTable dataTableBase = new DataTable();
                string sErrore = string.Empty;

                bool bMostraDuplicatiTabMultifile = false;

                #region gestione multifile
                string sPreferenzaTabellaMultifile = "";
                // The personalisation value for this company and login decides whether duplicates
                // are shown for multi-file tables. Only S, after trimming and upper-casing, turns
                // it on; a missing value leaves it off.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.MostraDuplicatiAssEvidenzaTabellaMultifile, ClsFramework.CodiceDitta, ClsFramework.Login, out sPreferenzaTabellaMultifile))
                {
                    if (sPreferenzaTabellaMultifile.ToUpper().Trim() == "S")
                    {
                        bMostraDuplicatiTabMultifile = true;
                    }
                }
                #endregion


                // All options, including the distinct column, the dynamic key, the document state
                // and the count flag, are passed through unchanged together with the current
                // company code.
                dataTableBase = DB.EntityDinamica.GetTabellaBaseMultifileAssociazione(iTop, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, idCategoria, idDocumento, CampoSelectDistinct, KeyDinanamica, statoDocumento, bCount, bMostraDuplicatiTabMultifile, out sErrore);

                // The DB layer reports failure through sErrore rather than by exception, so any
                // non-empty message turns the result into null.
                if (sErrore.Equals(string.Empty))
                {
                    return dataTableBase;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Errore: " + sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                    return null;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public DataTable GetTabellaBase(bool bIsPaginato, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr = " AND ")
        {
            // Filters are joined with AND by default. A null top selects the DB overload without a
            // row count.
            return GetTabellaBase(bIsPaginato, lstFiltro, strFiltroAndOr, (int?)null);
        }
        public DataTable GetTabellaBase(bool bIsPaginato, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, int? itop)
        {
            string NomeMetodo = "GetTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, "Codice Tabella nullo. Selezionare una tabella di base.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return null;
                }

                DataTable dataTableBase = new DataTable();
                string sErrore = string.Empty;
                // With itop the DB overload taking a row count is called, otherwise the one
                // without it; both receive the current company code.
                if (itop != null)
                {
                    dataTableBase = DB.EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, itop.Value, out sErrore);
                }
                else
                {
                    dataTableBase = DB.EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, ClsFramework.CodiceDitta, out sErrore);
                }

                if (sErrore.Equals(string.Empty))
                {
                    return dataTableBase;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Errore: " + sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                    return null;

                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public DataTable GetTabellaBase(bool bIsPaginato, List<ClsFiltroGenerico> lstFiltro, string strFiltroAndOr, string[] campiOrdinamento)
        {
            string NomeMetodo = "GetTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.TAB_GBC_066, ClsStrutture.enumTipoErrore.Error);
                    return null;
                }

                DataTable dataTableBase = new DataTable();
                string sErrore = string.Empty;


                // This variant passes sort columns and no company code to the DB layer, and
                // reports the DB message without the "Errore:" prefix.
                dataTableBase = DB.EntityDinamica.GetTabellaBase(bIsPaginato, Convert.ToInt32(TestataTB.Codice), lstFiltro, strFiltroAndOr, campiOrdinamento, out sErrore);

                if (sErrore.Equals(string.Empty))
                {
                    return dataTableBase;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                    return null;
                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public DataTable GetTabellaBase(bool bIsPaginato, int iTop, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento)
        {
            string NomeMetodo = "GetTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (TestataTB.Codice == null || TestataTB.Codice == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.TAB_GBC_066, ClsStrutture.enumTipoErrore.Error);
                    return null;
                }

                DataTable dataTableBase = new DataTable();
                string sErrore = string.Empty;

                // Filters are always joined with AND here; iTop and the sort columns go to the DB
                // layer as given.
                dataTableBase = DB.EntityDinamica.GetTabellaBase(bIsPaginato, iTop, Convert.ToInt32(TestataTB.Codice), lstFiltro, " AND ", campiOrdinamento, out sErrore);


                if (sErrore.Equals(string.Empty))
                {
                    return dataTableBase;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Errore: " + sErrore, ClsStrutture.enumTipoErrore.GeneraErrore);
                    return null;

                }
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        #endregion Gestione Tabella Dinamica

        #region Validazione

        private bool ValidaListaCorpoTabellaBase(Utility.ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaListaCorpoTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            string DescrizioneErrore = string.Empty;
            string sErrore = string.Empty;

            // Checks in a fixed order and stops at the first failure. The list must be present and
            // not empty. Each field is then checked for its own row rules, a unique name, allowed
            // characters, reserved names (only on insert) and the primary-key count. Totals over
            // the whole list come last.
            if (_corpoTabellaBase == null)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il corpo tabella base non può essere nullo.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_corpoTabellaBase.Count() < 1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Nel corpo tabella base deve esistere almeno un record.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            foreach (CorpoTabellaBase CorpoTB in _corpoTabellaBase)
            {
                // Each field gets this object's sender before validating itself; no message is
                // added here when its row check fails.
                CorpoTB.senderPerGestore = this.senderPerGestore;

                if (!CorpoTB.ValidaRigaCorpoTabellaBase(out DescrizioneErrore))
                {
                    return false;
                }

                if (!IsNomeCampoTabellaUnivoco(CorpoTB.Nome))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il nome campo :" + CorpoTB.Nome + ", non è univoco all'interno della lista dei campi.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }

                if (!CorpoTB.ValidaNomeCampo())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il nome campo :" + CorpoTB.Nome + ", contiene caratteri non ammessi.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }

                if (operazione == ClsStrutture.enumOperazione.INSERIMENTO)
                {
                    // The comparison ignores case, so codiceditta or IMPORTATO are rejected too.
                    // These names belong to the system columns that AggiungiCampiDiSistema adds
                    // later.
                    if (CorpoTB.Nome.ToLower().Equals("CodiceDitta".ToLower()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Nessun Campo può avere come nome CodiceDitta", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }

                    if (CorpoTB.Nome.ToLower().Equals("Importato".ToLower()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Nessun Campo può avere come nome Importato", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }
                }

                if (CorpoTB.ChiavePrimaria == "S" && !IsChiavePrimariaUnivoca())
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "La chiave primaria deve essere univoca.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }

            }

            // A second pass counts key and autoincrement fields. An autoincrement field must be of
            // type N and a key: Id as N, key and autoincrement passes, while the same field as
            // type A fails.
            int iNrPrimaria = 0;
            int iNrAutoincr = 0;

            foreach (CorpoTabellaBase CorpoTB in _corpoTabellaBase)
            {
                if (CorpoTB.ChiavePrimaria.Equals("S"))
                {
                    iNrPrimaria++;
                }

                if (CorpoTB.Autoincrementante.Equals("S"))
                {
                    iNrAutoincr++;
                    if (!CorpoTB.Tipo.Equals("N"))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Un campo autoincrement deve essere di tipo intero.", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }

                    if (CorpoTB.ChiavePrimaria.Equals("N"))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Un campo Autoincrementante deve essere chiave priamria.", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }
                }

            }

            // Zero key fields fail, more than two key fields fail, and more than one autoincrement
            // field fails.
            if (iNrPrimaria == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Selezionare una chiave primaria.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_testaTabellaBase.Generale.Equals("N") && iNrPrimaria == 1 && EsiteCampoSistema("codiceditta"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Selezionare una chiave primaria.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }


            if (iNrPrimaria > 2)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Può esistere una sola chiave primaria.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (iNrAutoincr > 1)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Può essere definito un solo campo Autoincrement associato alla chiave primaria e di tipo Numerico.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }




            return true;
        }

        private bool ValidaOrdinamentoLista()
        {
            string NomeMetodo = "ValidaOrdinamentoLista";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // True only when positions strictly increase along the list, so equal neighbours
                // such as 2, 2 count as unsorted. A null Posizione makes the comparison false, so
                // such a list is always treated as unsorted.
                for (int i = 0; i < _corpoTabellaBase.Count; i++)
                {
                    int iSucc = i + 1;
                    if (iSucc < _corpoTabellaBase.Count)
                    {
                        if (!(_corpoTabellaBase[i].Posizione < _corpoTabellaBase[iSucc].Posizione))
                        {
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        public bool ValidaDati(Utility.ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaDati";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Header first, then fields; the first failing check has already reported its own
                // message.
                if (!ValidaTestaTabellaBase(operazione))
                {
                    return false;
                }

                if (!ValidaListaCorpoTabellaBase(operazione))
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private bool ValidaTestaTabellaBase(Utility.ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaTestaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            if (this._testaTabellaBase == null)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "La testata non può essere nulla.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            // Description, CaricamentoAutomaticoDatiInCategorie, Schedulazione and Generale are
            // required. The three flags then accept only S or N, in exactly that case.
            if (_testaTabellaBase.Descrizione == null || _testaTabellaBase.Descrizione.Equals(string.Empty))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il nome della tabella è un dato obbligatorio.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie == null || _testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals(string.Empty))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il CaricamentoAutomaticoDatiInCategorie è un dato obbligatorio.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_testaTabellaBase.Schedulazione == null || _testaTabellaBase.Schedulazione.Equals(string.Empty))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il Schedulazione è un dato obbligatorio.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_testaTabellaBase.Generale == null || _testaTabellaBase.Generale.Equals(string.Empty))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il Schedulazione è un dato obbligatorio.", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (!_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals("S") && !_testaTabellaBase.CaricamentoAutomaticoDatiInCategorie.Equals("N"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il campo Caricamento Automatico in categorie ammette i valori S/N", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (!_testaTabellaBase.Generale.Equals("S") && !_testaTabellaBase.Generale.Equals("N"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il campo Generale ammette i valori S/N", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (!_testaTabellaBase.Schedulazione.Equals("S") && !_testaTabellaBase.Schedulazione.Equals("N"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il campo Schedulazione ammette i valori S/N", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            // The duplicate-name check runs only for insertions, since on modification the table's
            // own stored row would match.
            if (operazione == ClsStrutture.enumOperazione.INSERIMENTO)
            {
                if (IsNomeTabellaBaseDuplicato(this._testaTabellaBase.Descrizione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Nome tabella base duplicato.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }
            }

            // Dots and colons are refused anywhere in the description, so Clienti.Old fails.
            if (_testaTabellaBase.Descrizione.Contains("."))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il nome Tabella non può contenere il carattere . (punto)", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            if (_testaTabellaBase.Descrizione.Contains(":"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il nome Tabella non può contenere il carattere : (due punti )", ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

            return true;
        }

        public bool ValidaInserimentoRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            string NomeMetodo = "ValidaInserimentoRigaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Checks one column value before a row is inserted, in this order: autoincrement
                // progressive, required value, uniqueness, length, type. The first failure ends
                // the check.
                if (!ValidaAutoIncrement(colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }

                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }

                if (!ValidaUnivoco("I", colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }

                // The length is checked against the stored definition from GetLunghezza, not the
                // in-memory one, and type V is exempt. Example: length 10 with value ABCDEFGHIJK
                // (11 characters) fails. When GetLunghezza fails it returns -1, so any non-null
                // value fails this test too.
                if (colonnaCorrente.ValorePerAlimenta != null && colonnaCorrente.Tipo != "V" && colonnaCorrente.ValorePerAlimenta.ToString().Length > this.GetLunghezza(colonnaCorrente, codiceTabellaBase))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, colonnaCorrente.Nome + "- La lunghezza massima consentita è errata.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }

                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        public bool ValidaModificaRigaTabellaBase(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            string NomeMetodo = "ValidaModificaRigaTabellaBase";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // On modification there is no autoincrement check, and uniqueness comes last.
                if (!ValidaObbligatorio(colonnaCorrente))
                {
                    return false;
                }

                // A -1 from GetLunghezza means the field definition could not be read. That error
                // was already reported there, so false is returned without a new message.
                if (this.GetLunghezza(colonnaCorrente, codiceTabellaBase) != -1)
                {
                    if (colonnaCorrente.ValorePerAlimenta != null && colonnaCorrente.Tipo != "V" && colonnaCorrente.ValorePerAlimenta.ToString().Length > this.GetLunghezza(colonnaCorrente, codiceTabellaBase))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, colonnaCorrente.Nome + "- La lunghezza massima consentita è errata.", ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }
                }
                else
                {
                    return false;
                }

                if (!ValidaTipo(colonnaCorrente))
                {
                    return false;
                }

                if (!ValidaUnivoco("M", colonnaCorrente, codiceTabellaBase))
                {
                    return false;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private bool ValidaAutoIncrement(CorpoTabellaBase colonnaCorrente, int codiceTabellaBase)
        {
            string NomeMetodo = "ValidaAutoIncrement";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Only autoincrement columns are checked. The progressive is asked for by column
                // name and table description, and a result of 0 gives false without a message of
                // its own.
                if (colonnaCorrente.Autoincrementante == "S")
                {
                    DB.Tabelle tabellaBase = DB.Tabelle.GetByPk(codiceTabellaBase);
                    if (DB.EntityDinamica.GetProgressivoTabellaBase(colonnaCorrente.Nome, tabellaBase.Descrizione) == 0)
                    {
                        return false;
                    }
                    return true;
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private int GetLunghezza(CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            string NomeMetodo = "GetLunghezza";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Reads the definition from the database by table code and column name. Type V
                // gives 0; an unknown field makes the Tipo access throw and gives -1.
                CorpoTabellaBase campoTabella = CorpoTabellaBase.GetByCodiceNomeCampo(Convert.ToInt32(codiceTabellaBase), colonnaCorrente.Nome);
                if (campoTabella.Tipo == "V")
                {
                    return 0;
                }
                return Convert.ToInt16(campoTabella.Lunghezza);
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return -1;
            }
        }

        private bool ValidaUnivoco(string operazione, CorpoTabellaBase colonnaCorrente, object codiceTabellaBase)
        {
            string NomeMetodo = "ValidaUnivoco";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Only columns marked unique that have a value are checked, by querying the table
                // for rows holding that exact value.
                if (colonnaCorrente.Univoco == "S")
                {
                    if (colonnaCorrente.ValorePerAlimenta != null)
                    {
                        List<ClsFiltroGenerico> ListaFiltri = new List<ClsFiltroGenerico>();
                        ClsFiltroGenerico valoreFiltroGenerico = new ClsFiltroGenerico();
                        valoreFiltroGenerico.NomeFiltro = colonnaCorrente.Nome;
                        valoreFiltroGenerico.Valore = colonnaCorrente.ValorePerAlimenta.ToString();
                        valoreFiltroGenerico.Operatore = "=";
                        valoreFiltroGenerico.Tipo = Utility.Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo);
                        ListaFiltri.Add(valoreFiltroGenerico);

                        DataTable datatable = this.GetTabellaBase(false, ListaFiltri, " AND ");

                        if (datatable != null && datatable.Rows.Count > 0)
                        {
                            // For modification (M), a single matching row holding the same value
                            // is accepted as the row being edited. An error is raised only for
                            // insertion (I); when no rows are found the value passes.
                            if (operazione.Equals("M") && datatable.Rows.Count == 1 && datatable.Rows[0][colonnaCorrente.Nome].ToString() == colonnaCorrente.ValorePerAlimenta.ToString())
                            {
                                return true;
                            }
                            else
                            {
                                if (operazione.Equals("I"))
                                {
                                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, colonnaCorrente.Nome + " - Il dato inserito deve essere univoco.", ClsStrutture.enumTipoErrore.GeneraErrore);
                                    return false;
                                }
                            }
                        }

                    }
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private bool ValidaObbligatorio(CorpoTabellaBase colonnaCorrente)
        {
            string NomeMetodo = "ValidaObbligatorio";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Required applies only to non-autoincrement columns. Null or an empty string fails,
            // while whitespace passes since nothing is trimmed.
            if ((colonnaCorrente.Obbligatorio == "S") && (colonnaCorrente.Autoincrementante != "S"))
            {
                if (colonnaCorrente.ValorePerAlimenta == null || colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, colonnaCorrente.Nome + " - E' obbligatorio inserire un valore.", ClsStrutture.enumTipoErrore.GeneraErrore);
                    return false;
                }
            }
            return true;
        }

        private static bool ValidaTipo(CorpoTabellaBase colonnaCorrente)
        {
            string NomeMetodo = "ValidaTipo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Empty values are not type-checked; otherwise the text must pass
                // Utility.Tipo.ValidaDefaultTipo for the column's letter. The method is static, so
                // errors go to senderStatico.
                if (colonnaCorrente.ValorePerAlimenta != null && !colonnaCorrente.ValorePerAlimenta.ToString().Equals(string.Empty))
                {
                    if (!Utility.Tipo.ValidaDefaultTipo(colonnaCorrente.Tipo, colonnaCorrente.ValorePerAlimenta.ToString()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, colonnaCorrente.Nome + " - Tipo non valido. - " + Utility.Tipo.GetTipoGenericByLettera(colonnaCorrente.Tipo).Descrizione, ClsStrutture.enumTipoErrore.GeneraErrore);
                        return false;
                    }
                    return true;
                }

                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }

        }

        private static bool IsLunghezzaCorretta(string strValore, short? iLunghezza)
        {
            string NomeMetodo = "IsLunghezzaCorretta";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null length makes Value throw; the catch reports it and returns false.
                if (strValore.Length > iLunghezza.Value)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, clsErrori.enumTipoErrore.TAB_GBC_054, ClsStrutture.enumTipoErrore.GeneraErrore, Convert.ToString(iLunghezza));
                    return false;
                }
                return true;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return false;
            }
        }

        private static string IsTipoCorretto(string strTipo, string p)
        {
            // Returns OK or an Italian message instead of a bool. The letter is upper-cased, so n
            // and N behave alike, and unknown letters are treated as text. N and D depend on the
            // current culture: 12,5 parses as a number only where the comma is the decimal
            // separator. Convert.ToDecimal and Convert.ToDateTime turn a null string into 0 and
            // the minimum date, so null passes those two cases, while null fails A.
            string ritorno = strTipo.ToUpper();

            switch (ritorno)
            {



                case "A":
                    try
                    {
                        p.ToString();
                        ritorno = "OK";
                    }
                    catch
                    {
                        ritorno = "Il valore non è di tipo stringa.";
                    }
                    break;

                case "N":
                    try
                    {
                        Convert.ToDecimal(p);
                        ritorno = "OK";
                    }
                    catch
                    {
                        ritorno = "Il valore non è di tipo numerico.";
                    }
                    break;

                case "D":
                    try
                    {
                        Convert.ToDateTime(p);
                        ritorno = "OK";
                    }
                    catch
                    {
                        ritorno = "Il valore non è di tipo data.";
                    }
                    break;

                default:
                    try
                    {
                        p.ToString();
                        ritorno = "OK";
                    }
                    catch
                    {
                        ritorno = "Il valore non è di tipo stringa.";
                    }
                    break;


            }

            return ritorno;
        }
        #endregion Validazione

        public static CorpoTabellaBase GetByCodTabellaCodCampo(object par_CodTabella, object par_CodCampo)
        {
            string NomeMetodo = "GetByCodTabellaNomeCampo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Looks up a field by table code and field code and maps it to the in-memory type;
                // null when the field is not found or on error.
                return GetCampiTabelleGestitiByDB(DB.CampiTabella.GetByCodiceTabellaCodiceCampo(par_CodTabella, par_CodCampo));

            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        public static CorpoTabellaBase GetByCodTabellaNomeCampo(object par_CodTabella, object par_NomeCampo)
        {
            string NomeMetodo = "GetByCodTabellaNomeCampo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Same as GetByCodTabellaCodCampo, but looks the field up by name within the
                // table.
                return GetCampiTabelleGestitiByDB(DB.CampiTabella.GetByCodiceNomeCampo(par_CodTabella, par_NomeCampo));

            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        private static CorpoTabellaBase GetCampiTabelleGestitiByDB(DB.CampiTabella t)
        {
            string NomeMetodo = "GetCampiTabelleGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Null input gives null.
                if (t != null)
                {
                    CorpoTabellaBase CorpoTBGestito = new CorpoTabellaBase();
                    CorpoTBGestito.Autoincrementante = t.Autoincrementante;
                    CorpoTBGestito.ChiavePrimaria = t.ChiavePrimaria;
                    CorpoTBGestito.CodCampo = t.CodCampo;
                    CorpoTBGestito.CodTabella = t.CodTabella;
                    CorpoTBGestito.Lunghezza = t.Lunghezza;
                    CorpoTBGestito.Metadato = t.Metadato;
                    CorpoTBGestito.Nome = t.Nome;
                    CorpoTBGestito.Obbligatorio = t.Obbligatorio;
                    CorpoTBGestito.Posizione = t.Posizione;
                    CorpoTBGestito.Tipo = t.Tipo;
                    CorpoTBGestito.Univoco = t.Univoco;

                    // A stored default that ValidaDefaultTipo rejects for the field's type is
                    // replaced with the type's standard default from Utility.Tipo.
                    if (Utility.Tipo.ValidaDefaultTipo(t.Tipo, t.ValDefault))
                    {
                        CorpoTBGestito.ValDefault = t.ValDefault;
                    }
                    else
                    {
                        CorpoTBGestito.ValDefault = Utility.Tipo.GetValDefaultByTipo(t.Tipo);
                    }

                    CorpoTBGestito.Visibile = t.Visibile;
                    CorpoTBGestito.CampoOggettoBus = t.CampoOggettoBus;

                    return CorpoTBGestito;
                }

                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public static CorpoTabellaBase_Collection GetCollectionMetadato(object metadato)
        {
            string NomeMetodo = "GetCollectionMetadato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null DB collection gives an empty list, not null; null is kept for exceptions.
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetCollectionMetadato(metadato);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                    }
                }

                return tabelleGestite;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public static CorpoTabellaBase_Collection GetCollection_NotAutoinc(int? codiceTabella)
        { string NomeMetodo = "GetCollection_NotAutoinc";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // There is no null check here, so a null DB collection throws and the method
                // returns null after reporting.
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetCollection_NotAutoinc(codiceTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

             
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                    }
                
                return tabelleGestite;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public static CorpoTabellaBase GetCampo_Autoinc(int? codiceTabella)
        {
            string NomeMetodo = "GetCollection_NotAutoinc";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Null when the table has no autoincrement field, or on error.
                DB.CampiTabella tabelleDB = DB.CampiTabella.GetCampo_Autoinc(codiceTabella);

                CorpoTabellaBase tabelleGestite = new CorpoTabellaBase();

                if (tabelleDB != null)
                {
                    return GetCampiTabelleGestitiByDB(tabelleDB);
                }

                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        public CorpoTabellaBase_Collection GetAllNoSistemaByCodice(object par_CodTabella)
        {
            string NomeMetodo = "GetVisibiliByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Keeps every field except the two system columns, matched after trimming and
                // upper-casing, so names such as codiceditta are also excluded. A null DB
                // collection gives null here, unlike the static collection methods.
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        if (t.Nome.ToUpper().Trim() != "CODICEDITTA" && t.Nome.ToUpper().Trim() != "IMPORTATO")
                        {
                            tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                        }
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        public CorpoTabellaBase_Collection GetVisibiliByCodice_NotAutoinc(object par_CodTabella)
        {
            string NomeMetodo = "GetVisibiliByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        // Keeps fields that are visible and not autoincrement. Autoincrementante
                        // must be N ignoring case and surrounding spaces, and Visibile must equal
                        // ClsBoolean.GetString(true).
                        if (t.Visibile == ClsBoolean.GetString(true) && t.Autoincrementante.ToLower().Trim() == "N".ToLower().Trim())
                        {
                            tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                        }
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }
        public CorpoTabellaBase_Collection GetVisibiliByCodice(object par_CodTabella)
        {
            string NomeMetodo = "GetVisibiliByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        // Visibility is matched on the exact string ClsBoolean.GetString(true),
                        // and the hidden variant below uses GetString(false). A field with any
                        // other value is in neither list.
                        if (t.Visibile == ClsBoolean.GetString(true))
                        {
                            tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                        }
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public CorpoTabellaBase_Collection GetNotVisibiliByCodice(object par_CodTabella)
        {
            string NomeMetodo = "GetNotVisibiliByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        if (t.Visibile == ClsBoolean.GetString(false))
                        {
                            tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                        }
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public CorpoTabellaBase_Collection GetListaCampiTabellaByCodice(object par_CodTabella)
        {
            string NomeMetodo = "GetListaCampiTabellaByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Returns all fields, visible or not, in the DB layer's order; the int constructor
                // uses this for CorpoTB.
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public CorpoTabellaBase_Collection GetListaCampiVisibiliTabellaByCodice(object par_CodTabella)
        {
            string NomeMetodo = "GetListaCampiTabellaByCodice";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.CampiTabella_Collection tabelleDB = DB.CampiTabella.GetByCodice(par_CodTabella);

                CorpoTabellaBase_Collection tabelleGestite = new CorpoTabellaBase_Collection();

                if (tabelleDB != null)
                {
                    foreach (DB.CampiTabella t in tabelleDB)
                    {
                        // Visibility is tested here against the literal S rather than
                        // ClsBoolean.GetString(true).
                        if (t.Visibile == "S")
                        {
                            tabelleGestite.Add(GetCampiTabelleGestitiByDB(t));
                        }
                    }
                    return tabelleGestite;
                }
                return null;
            }
            catch (Exception Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Errore.ToString(), ClsStrutture.enumTipoErrore.GeneraErrore);
                return null;
            }
        }

        public string GetNomeCampKeyPrincipale()
        {
            // Returns the first key field other than CodiceDitta in CorpoTB order, or an empty
            // string; a null CorpoTB throws to the caller.
            CorpoTabellaBase campo = this.CorpoTB.Find(x => x.ChiavePrimaria == "S" && x.Nome != "CodiceDitta");

            if (campo != null)
            {
                return campo.Nome;
            }
            else
            {
                return "";
            }

        }

        public static DataTable ListaTabelleBaseNonLegateACategoria(int par_CodiceCategoria)
        {
            // Delegates straight to the DB layer, with no error handling, so exceptions reach the
            // caller.
            return DB.Tabelle.GetTabelleNonLegateACategoria(par_CodiceCategoria);
        }
       
        #endregion Metodi Interni
    }
}
