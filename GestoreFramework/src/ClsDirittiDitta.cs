using System;
using System.Collections.Generic;
using Utility;
using BusinessObjectsDB = DB;
using Newtonsoft.Json;

namespace GestoreFramework
{
    public class ClsDirittiDitta : GestoreFramework.Cls_Base
    {

        #region [- Costructor -]
		/*--------------------------------------------------------------------------------------------
						  Costructor ClsDirittiDitta
        --------------------------------------------------------------------------------------------*/
		
        public ClsDirittiDitta()
        {
        }

        /// <summary>
        /// Imposta il chiamante, la classe che ChiamaFunzioni accedendo alla gestione degli errori.
        /// In alcuni casi(se il sender non è mnai stato impostato) numele classi chiamante è quello 
        /// di <classname> dato da MethodBase.GetCurrentMethod().ReflectedType.Name 
        /// </summary>
        /// <param name="sender">is the base object referring to the class calling the function inside ChiamaFunzioni</param>
        public ClsDirittiDitta(object sender)
            : base(sender)
        {
        }

        #endregion
        private const string NomeClasse = "ClsDirittiDitta";

        public static object senderStatico = null;
        private string ditta;
        private string tipo;
        private int? codice;
        private bool lettura;
        private bool scrittura;
        private string descrizioneOggetto;

        /*--------------------------------------------------------------------------------------------
                                              Properties
        --------------------------------------------------------------------------------------------*/

        public string Ditta
        {
            get { return ditta; }
            set { ditta = value; }
        }
        public string Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }
        public int? Codice
        {
            get { return codice; }
            set { codice = value; }
        }
        public bool Lettura
        {
            get { return lettura; }
            set { lettura = value; }
        }
        public bool Scrittura
        {
            get { return scrittura; }
            set { scrittura = value; }
        }
        public string DescrizioneOggetto
        {
            get { return descrizioneOggetto; }
            set { descrizioneOggetto = value; }
        }
        /// <summary>
        /// Questo metodo crea i diritti dei documenti collegati alla tabella base
        /// verificando se i documenti collegati ad essa sono generali e se non 
        /// lo sono assegna a questi documenti dei diritti presi dalla tabella base
        /// </summary>
        /// <param name="strDescrizioneTabellaBase">Descrizione della tabella base</param>
        /// <returns>Restituisce true se ha avuto successo, false altrimenti</returns>
        public bool CreaDirittiDitta(string strDescrizioneTabellaBase)
        {
            string nomeMetodo = "CreaDirittiDitta";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Tabelle tabella = DB.Tabelle.GetByDescrizione(strDescrizioneTabellaBase);
                if (tabella != null)
                {
                    if (tabella.Generale == "N")
                    {
                        int? codice = tabella.Codice;

                        DB.DirittiDitta DirittiDitta = new DB.DirittiDitta();

                        DirittiDitta.Codice = codice;
                        DirittiDitta.Ditta = Ditta;
                        DirittiDitta.Lettura = Lettura ? "S" : "N";
                        DirittiDitta.Scrittura = Scrittura ? "S" : "N";
                        DirittiDitta.Tipo = Tipo;

                        DirittiDitta.Insert();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                  GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, "Errore in creazione diritti ditta: " + ex.ToString() , ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return false;
            }
            
        }

        #region Collection di ClsDirittiDitta
        /// <summary>
        /// CLASSE PER COLLEZIONI DI TIPO CLSDIRITTIDITTA
        /// </summary>
        [Serializable()]
        public class DirittiDitta_Collection : List<ClsDirittiDitta>
        {
            #region Fields
            private int _totaleRighePerPaginazione;
            #endregion Fields

            #region Properties
            public int TotaleRighePerPaginazione
            {
                get
                {
                    return _totaleRighePerPaginazione;
                }
                set
                {
                    _totaleRighePerPaginazione = value;
                }
            }
            #endregion Properties
        }

        #endregion Collection di ClsDirittiDitta
        public DirittiDitta_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.DirittiDitta_Collection tipiDB = DB.DirittiDitta.GetAllCollection();
                DirittiDitta_Collection tipiBF = new DirittiDitta_Collection();

                foreach (BusinessObjectsDB.DirittiDitta tipoDB in tipiDB)
                {
                    tipiBF.Add(GetDirittiDittaGestitiByDB(tipoDB));
                }
                return tipiBF;

            }
            catch (Exception ex)
            {

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }

        public ClsDirittiDitta GetByPK(object ditta, object codice, object tipo)
        {
            string nomeMetodo = "GetByPK";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.DirittiDitta tipoDB = DB.DirittiDitta.GetByPk(ditta, tipo, codice);

                if (tipoDB != null)
                {
                    return GetDirittiDittaGestitiByDB(tipoDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);


            try
            {
                BusinessObjectsDB.DirittiDitta tipoDB = ValorizzaRecordDirittiDittaByDB();

                return tipoDB.Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }
        public int Update()
        {
            string nomeMetodo = "Update";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.DirittiDitta tipoDB = ValorizzaRecordDirittiDittaByDB();

                return tipoDB.Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.DirittiDitta tipoDB = ValorizzaRecordDirittiDittaByDB();

                return tipoDB.Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }
        /// <summary>
        /// Serve a passare dal DB (database) alla gestione (BF)
        /// </summary>
        /// <param name="ditteDB"></param>
        /// <returns></returns>
        private ClsDirittiDitta GetDirittiDittaGestitiByDB(BusinessObjectsDB.DirittiDitta ditteDB)
        {
            string nomeMetodo = "GetDirittiDittaGestitiByDB";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsDirittiDitta tipoDB = new ClsDirittiDitta();

                tipoDB.Codice = ditteDB.Codice;
                tipoDB.Ditta = ditteDB.Ditta;
                tipoDB.Lettura = ditteDB.Lettura == "S" ? true : false;
                tipoDB.Scrittura = ditteDB.Scrittura == "S" ? true : false;
                tipoDB.Tipo = ditteDB.Tipo;
                
                return tipoDB;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }
        /// <summary>
        /// Serve a passare dalla gestione al DB (database)
        /// </summary>
        /// <returns></returns>
        private BusinessObjectsDB.DirittiDitta ValorizzaRecordDirittiDittaByDB()
        {
            string nomeMetodo = "ValorizzaRecordDirittiDittaByDB";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                //Create temp objects
                BusinessObjectsDB.DirittiDitta tipoDB = new BusinessObjectsDB.DirittiDitta();

                tipoDB.Codice = Codice;
                tipoDB.Ditta = Ditta;
                tipoDB.Lettura = Lettura ? "S" : "N";
                tipoDB.Scrittura = Scrittura ? "S" : "N";
                tipoDB.Tipo = Tipo;
            
                return tipoDB;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }
        /// <summary>
        /// Permette di inserire nella tabella diritti ditta di un oggetto (Categoria o TabelleBase,
        /// in generale tutto ciò che ha dei diritti del tipo lettura e scrittura) una lista di diritti 
        /// presi dalla pagina web
        /// </summary>
        /// <param name="codice">Codice intero dell'oggetto (Categoria o TabelleBase)</param>
        /// <param name="tipo">Tipo proveniente dalla pagine web (cotiene C: Categorie, T:Tabelle di base, F: Fascicoli)</param>
        /// <param name="lst">Lista che rappresenta i diritti presi dalla pagina web</param>
        /// <param name="errore">Descrive l'errore che è avvenuto durante l'operazione</param>
        /// <returns></returns>
        public static bool SetDirittiDittaDaOggetto(List<ClsDirittiDitta> lst, string tipo, int codice, out string errore)
        {
            string nomeMetodo = "SetDirittiDittaDaOggetto";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);
            
            bool success = true;
            errore = string.Empty;

            try
            {
                if (!(tipo == "C" || tipo == "F" || tipo == "T"))
                {
                    errore = errore + " Il tipo non è corretto. " + Environment.NewLine;
                    success = false;
                }
                if (success)
                {
                    //Si controlla la correttezza dei parametri in ingresso (codice e tipo) e dei ClsDirittiDitta al suo interno
                    if (tipo == "T" && codice != 0 && (DB.Tabelle.GetByPk(codice) == null))
                    {
                        success = false;
                        errore = errore + " Tabella di base non esistente. " + Environment.NewLine;

                    }
                    if (tipo == "C" && codice != 0 && (DB.TestataProspettiva.GetByPk(codice) == null))
                    {
                        success = false;
                        errore = errore + " Categoria non esistente. " + Environment.NewLine;

                    }
                    if (tipo == "F" && (DB.Fascicoli_Testa.GetByPk(codice) == null))
                    {
                        success = false;
                        errore = errore + " Fascicolo non esistente. " + Environment.NewLine;

                    }

                }
                if (success)
                {
                    //Se il codice dell'oggetto è zero allora è un inserimento e bisogna 
                    //aggiornare il codice nel ClsDirittoDitta
                    for (int i = 0; i < lst.Count; i++)
                    {
                        if (lst[i].Codice == 0)
                        {
                            lst[i].Codice = codice;
                        }
                    }
                    //Si controlla la corrispondezna dei parametri provenienti dall'interfaccia web ed in particolare  
                    //codice e tipo
                    
                    foreach (ClsDirittiDitta d in lst)
                    {
                        if (DB.Ditte.GetByPk(d.Ditta) == null)
                        {
                            success = false;
                        }
                        else if (d.Codice != codice || d.Tipo != tipo)
                        {
                            success = false;
                            errore = errore + " CodiceDitta e/o Tipo non corrispondono ai parametri d'ingresso. " + Environment.NewLine;

                        }
                    }
                }
                if (success && codice != 0)
                {
                    //se non ci sono stati errori allora si parte con le operazioni sul db

                    //si recuperano tutte le righe della DirittiDitte relative all'oggetto passato
                    DB.DirittiDitta_Collection LstDirittiDittaDB = DB.DirittiDitta.GetByTipoCodice(tipo, codice);

                    //mi serve una collezione di DirittiDittaCommand che si popolerà con comandi di insert,delete,update
                    //e poi eseguita con la transazione (TnetSql.ExecuteTransaction)
                    TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                    //Se la precedente query ha restituito dei risultati ovvero se esistono dei diritti precedenti per
                    //questo tipo di ditta allora si mettono tutti nella collezione con dei comandi di delete
                    //in questo modo si faranno le delete di tutti i diritti per questa ditta di questo oggetto
                    if (LstDirittiDittaDB != null)
                    {
                        foreach (DB.DirittiDitta Di in LstDirittiDittaDB)
                        {
                            coll.AddCommand(Di.GetDeleteCommand());
                        }
                    }
                    //Adesso si mettono altri comandi di insert per ogni diritto del parametro lst ovvero
                    //si reinseriscono tutti i nuovi diritti che sono stati settati nella pagina web
                    foreach (ClsDirittiDitta Di in lst)
                    {
                        BusinessObjectsDB.DirittiDitta DirittiDittaDB = new BusinessObjectsDB.DirittiDitta();
                        DirittiDittaDB.Ditta = Di.Ditta;
                        DirittiDittaDB.Codice = Di.Codice;
                        DirittiDittaDB.Lettura = Di.Lettura ? "S" : "N";
                        DirittiDittaDB.Scrittura = Di.Scrittura ? "S" : "N";
                        DirittiDittaDB.Tipo = Di.Tipo;
                        coll.AddCommand(DirittiDittaDB.GetInsertCommand());
                    }
                    //Adesso si eseguono i comandi delete degli esiti vecchi e gli insert dei nuovi diritti in una sola transazione
                    TnetSql.ExecuteTransaction(coll);

                }
                return success;
            }
            catch (Exception ex)
            {
                success = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante,ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return success;
            }
        }
        /// <summary>
        /// Permette di inserire nella tabella diritti ditta di una ditta (DITT)
        /// dei diritti di un tipo specifico (categoria o tabella di base) una lista di diritti 
        /// presi dalla pagina web
        /// </summary>
        /// <param name="codDitta">Codice della ditta della tabella DITT</param>
        /// <param name="tipo">Tipo proveniente dalla pagine web (cotiene C: Categorie, T:Tabelle di base, F: Fascicoli)</param>
        /// <param name="lst">Lista che rappresenta i diritti presi dalla pagina web</param>
        /// <param name="errore">Descrive l'errore che è avvenuto durante l'operazione</param>
        /// <returns></returns>
        public static bool SetDirittiDittaDaDitta(List<ClsDirittiDitta> lst, string tipo, string codDitta, out string errore)
        {
            string nomeMetodo = "SetDirittiDittaDaDitta";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);
            bool success = true;
            errore = string.Empty;
            try
            {
                if (!(tipo == "C" || tipo == "F" || tipo == "T"))
                {
                    errore = errore + " Il tipo non è corretto. " + Environment.NewLine;
                    success = false;
                }
                if (success && codDitta != null && !(codDitta.Equals(string.Empty)) && DB.Ditte.GetByPk(codDitta) == null)
                {
                    success = false;
                    errore = errore + " Ditta non esistente. " + Environment.NewLine;
                }
                //Si controlla la correttezza dei parametri in ingresso (codice e tipo) e dei ClsDirittiDitta al suo interno
                foreach (ClsDirittiDitta d in lst)
                {
                    if (d.Ditta.Equals(codDitta))
                    {
                        if (tipo == "T")
                        {
                            if (DB.Tabelle.GetByPk(d.Codice) == null)
                            {
                                errore = String.Concat(errore, " Tabella di base non esistente ", d.Codice, Environment.NewLine);

                                success = false;
                            }
                        }
                        else if (tipo == "C")
                        {
                            if (DB.TestataProspettiva.GetByPk(d.Codice) == null)
                            {
                                success = false;
                                errore = String.Concat(errore, " Categoria non esistente codice: ", d.Codice, Environment.NewLine);

                            }
                        }
                    }
                    else
                    {
                        errore = errore + " Codice ditta non corrispondente " + Environment.NewLine;
                        success = false;
                        break;
                    }
                }
                
                if (success && !(codDitta.Equals(string.Empty)))
                {
                    //se non ci sono stati errori allora si parte con le operazioni sul db

                    //si recuperano tutte le righe della DirittiDitte relative all'oggetto passato
                    DB.DirittiDitta_Collection LstDirittiDittaDB = DB.DirittiDitta.GetByTipoDitta(tipo, codDitta);

                    //mi serve una collezione di DirittiDittaCommand che si popolerà con comandi di insert,delete,update
                    //e poi eseguita con la transazione (TnetSql.ExecuteTransaction)

                    TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
                    //Se la precedente query ha restituito dei risultati ovvero se esistono dei diritti precedenti per
                    //questo tipo di ditta allora si mettono tutti nella collezione con dei comandi di delete
                    //in questo modo si faranno le delete di tutti i diritti per questa ditta di questo oggetto
                    if (LstDirittiDittaDB != null)
                    {
                        foreach (DB.DirittiDitta Di in LstDirittiDittaDB)
                        {
                            coll.AddCommand(Di.GetDeleteCommand());
                        }
                    }
                    //Adesso si mettono altri comandi di insert per ogni diritto del parametro lst ovvero
                    //si reinseriscono tutti i nuovi diritti che sono stati settati nella pagina web
                    foreach (ClsDirittiDitta Di in lst)
                    {
                        BusinessObjectsDB.DirittiDitta DirittiDittaDB = new BusinessObjectsDB.DirittiDitta();
                        DirittiDittaDB.Ditta = Di.Ditta;
                        DirittiDittaDB.Codice = Di.Codice;
                        DirittiDittaDB.Lettura = Di.Lettura ? "S" : "N";
                        DirittiDittaDB.Scrittura = Di.Scrittura ? "S" : "N";
                        DirittiDittaDB.Tipo = Di.Tipo;
                        coll.AddCommand(DirittiDittaDB.GetInsertCommand());
                    }
                    //Adesso si eseguono i comandi delete degli esiti vecchi e gli insert dei nuovi diritti in una sola transazione
                    TnetSql.ExecuteTransaction(coll);

                }
                return success;
            }
            catch (Exception ex)
            {
                success = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return success;
            }
        }
        /// <summary>
        /// Data una lista di diritti per tipo oggetto e codice dell'oggetto ritorna una lista
        /// di ClsDirittiDitta che corrispondono a questi dati 
        /// </summary>
        /// <param name="dittaCorrente">Ditta corrente, a cui vengono dati i diritti di lettura e scrittura se non presenti</param>
        /// <param name="tipo">Tipo dell'oggetto che può essere, C categoria, T tabella base, F Fascicolo</param>
        /// <param name="codice">Codice intero dell'oggetto che in questo caso è il codice della colonna tipo</param>
        /// <returns></returns>
        public static List<ClsDirittiDitta> GetDirittiDittaDaOggetto(string dittaCorrente, string tipo, int codice)
        {
            List<ClsDirittiDitta> listaRitorno = new List<ClsDirittiDitta>();

            DB.DirittiDitta_Collection coll = new DB.DirittiDitta_Collection();
            //si richiamano tutti i diritti per quest'oggetto
            coll = DB.DirittiDitta.GetByTipoCodice(tipo, codice);
            if (coll != null)
            {
                foreach (DB.DirittiDitta d in coll)
                {
                    //ad ogni ciclo si aggiunge un diritto alla lista di ritorno
                    ClsDirittiDitta classeTemp = new ClsDirittiDitta();
                    classeTemp.Ditta = d.Ditta;
                    classeTemp.Codice = d.Codice;
                    classeTemp.Tipo = d.Tipo;
                    classeTemp.Lettura = d.Lettura.Equals("S") ? true : false;
                    classeTemp.Scrittura = d.Scrittura.Equals("S") ? true : false;
                    listaRitorno.Add(classeTemp);
                }
            }
            //Successivamente si inseriscono i rimanenti tipi di ditte(nella tabella DITT)
            DB.Ditte_Collection lstDitte = DB.Ditte.GetAllCollection();
            bool trovatoTrue = false;
            if (lstDitte != null)
            {
                foreach (DB.Ditte ditta in lstDitte)
                {
                    trovatoTrue = false;
                    foreach (ClsDirittiDitta cd in listaRitorno)
                    {
                        if (ditta.Codice == cd.Ditta)
                        {
                            trovatoTrue = true;
                            break;
                        }
                    }
                    if (!trovatoTrue)
                    {
                        ClsDirittiDitta classeTemp = new ClsDirittiDitta();

                        classeTemp.Ditta = ditta.Codice;

                        //Si setta il codice cons l'intero codice di parametro poiché i dati della tabella ditt 
                        //non hanno sempre un codice settato (se la tabella DITT non esiste) settando invece 
                        //in questo modo il dato è corretto e completo per l'operazione di inserimento
                        //0 è il valore di default che indica un'inserimento nella pagina web
                        classeTemp.Codice = codice;

                        classeTemp.Tipo = tipo;
                        classeTemp.DescrizioneOggetto = ditta.Descrizione;

                        if (dittaCorrente.Equals(ditta.Codice))
                        {
                            classeTemp.Lettura = true;
                            classeTemp.Scrittura = true;
                        }
                        listaRitorno.Add(classeTemp);
                    }
                }
            }
            return listaRitorno;
        }
        /// <summary>
        /// Data la ditta e il tipo di oggetto richiamo tutti i diritti di tutte le ditte
        /// visibili per la ditta corrente 
        /// </summary>
        /// <param name="dittaCorrente">Ditta di cui si richiamano i diritti</param>
        /// <param name="tipo">Tipo dell'oggetto che può essere, C categoria, T tabella base, F Fascicolo</param>
        /// <returns></returns>
        public static List<ClsDirittiDitta> GetDirittiDittaDaDitta(string dittaCorrente, string tipo)
        {
            string nomeMetodo = "GetDirittiDittaDaDitta";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);
            List<ClsDirittiDitta> listaRitorno = new List<ClsDirittiDitta>();
            DB.DirittiDitta_Collection coll = new DB.DirittiDitta_Collection();

            try
            {
                //si richiamano tutti i diritti per quest'oggetto
                coll = DB.DirittiDitta.GetByTipoDitta(tipo, dittaCorrente);
                if (coll != null)
                {
                    foreach (DB.DirittiDitta d in coll)
                    {
                        //ad ogni ciclo si aggiunge un diritto alla lista di ritorno
                        ClsDirittiDitta classeTemp = new ClsDirittiDitta();
                        classeTemp.Ditta = d.Ditta;
                        classeTemp.Codice = d.Codice;
                        classeTemp.Tipo = d.Tipo;
                        //si aggiunge la descrizione al diritto eleggendolo prima dalla tavola TABE per avere le descrizioni
                        //dei codici delle tabelle base per tutti i diritti di tipo tabelle di base,
                        //mentre si elegge dalla tabella TistoTestaProspettiva se il tipo del diritto è una categoria
                        if (tipo == "T")
                        {
                            DB.Tabelle tabella = DB.Tabelle.GetByPk(d.Codice);
                            if (tabella != null) classeTemp.DescrizioneOggetto = tabella.Descrizione;
                            else
                            {
                                //se il codice di una tabella non viene trovato vuol dire che un'altra utenza ha cancellato
                                //la tabella base selezionata dal database e quindi questo metodo risulta sbagliato
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, clsErrori.enumTipoErrore.CODICE_TABELLA_NON_TROVATO, ClsStrutture.enumTipoErrore.T00_Errori_Gestiti, new string[] { Convert.ToString(d.Codice) });
                                return null;
                            }
                        }
                        else if (tipo == "C")
                        {
                            DB.TestataProspettiva tabella = DB.TestataProspettiva.GetByPk(d.Codice);
                            if (tabella != null) classeTemp.DescrizioneOggetto = tabella.Descrizione;
                            else
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, clsErrori.enumTipoErrore.CODICE_CATEGORIA_NON_TROVATO, ClsStrutture.enumTipoErrore.T00_Errori_Gestiti, new string[] { Convert.ToString(d.Codice) });
                                return null;
                            }
                        }
                        classeTemp.Lettura = d.Lettura.Equals("S") ? true : false;
                        classeTemp.Scrittura = d.Scrittura.Equals("S") ? true : false;
                        listaRitorno.Add(classeTemp);
                    }

                }

                //Successivamente si inseriscono i restanti valori dopo aver recuperato i valori
                //dalla tavola TabelleBase o TestataProspettiva
                //In questo caso il restante Tipo può essere solamente T o C
                if (tipo == "T")
                {
                    //Non esistono controlli di categoria solamente di tabelle di base
                    //1: Bisogna recuperare tutti i valori che non sono stati recuperati da ClsDirittiDitta
                    DB.Tabelle_Collection lstTabelle = DB.Tabelle.GetAllCollection();
                    bool trovatoTrue = false;

                    if (lstTabelle != null)
                    {
                        foreach (DB.Tabelle tabella in lstTabelle)
                        {
                            trovatoTrue = false;
                            foreach (ClsDirittiDitta cd in listaRitorno)
                            {
                                if (tabella.Codice == cd.Codice)
                                {
                                    trovatoTrue = true;
                                    break;
                                }
                            }
                            if (!trovatoTrue)
                            {
                                ClsDirittiDitta classeTemp = new ClsDirittiDitta();

                                classeTemp.Ditta = dittaCorrente;
                                classeTemp.Codice = tabella.Codice;
                                classeTemp.Tipo = tipo;
                                classeTemp.DescrizioneOggetto = tabella.Descrizione;
                                classeTemp.Lettura = false;
                                classeTemp.Scrittura = false;
                                listaRitorno.Add(classeTemp);

                            }
                        }
                    }
                    //Nel caso in cui il tipo di tabella fosse di tipo Categoria
                    //si fa la stessa operazione ma si legge dalla tavola TataProspettiva
                }
                else if (tipo == "C")
                {
                    DB.TestataProspettiva_Collection lstTestata = DB.TestataProspettiva.GetAllCollection();
                    bool trovatoTrue = false;

                    if (lstTestata != null)
                    {
                        foreach (DB.TestataProspettiva tabella in lstTestata)
                        {
                            trovatoTrue = false;
                            foreach (ClsDirittiDitta cd in listaRitorno)
                            {
                                if (tabella.Codice == cd.Codice)
                                {
                                    trovatoTrue = true;
                                    break;
                                }
                            }
                            if (!trovatoTrue)
                            {
                                ClsDirittiDitta classeTemp = new ClsDirittiDitta();

                                classeTemp.Ditta = dittaCorrente;
                                classeTemp.Codice = tabella.Codice;
                                classeTemp.Tipo = tipo;
                                classeTemp.DescrizioneOggetto = tabella.Descrizione;

                                classeTemp.Lettura = false;
                                classeTemp.Scrittura = false;
                                listaRitorno.Add(classeTemp);

                            }
                        }
                    }
                }
                return listaRitorno;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }

        public static List<BusinessObjectsDB.DirittiDitta> GetListaDirittiDittaByBF(List<ClsDirittiDitta> lstDirittiDitta)
        {
            string nomeMetodo = "GetListaDirittiDittaByBF";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                List<BusinessObjectsDB.DirittiDitta> lstDirittiDittaBFToReturn = new List<BusinessObjectsDB.DirittiDitta>();

                foreach (ClsDirittiDitta dd in lstDirittiDitta)
                {
                    BusinessObjectsDB.DirittiDitta dirittiDittaDB = GetDirittiDittaDB(dd);
                    lstDirittiDittaBFToReturn.Add(dirittiDittaDB);
                }
                return lstDirittiDittaBFToReturn;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }

        private static BusinessObjectsDB.DirittiDitta GetDirittiDittaDB(ClsDirittiDitta d)
        {
            string nomeMetodo = "GetListaDirittiDittaByBF";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            if (d == null)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeChiamante, clsErrori.enumTipoErrore.ENTITA_NULL, ClsStrutture.enumTipoErrore.T00_Errori_Gestiti, new string[0]);
                return null;
            }
            BusinessObjectsDB.DirittiDitta dirittiDittaReturn = new BusinessObjectsDB.DirittiDitta()
            {
                Ditta = d.Ditta,
                Codice = d.Codice,
                Lettura = d.Lettura ? "S" : "N",
                Scrittura = d.Scrittura ? "S" : "N",
                Tipo = d.Tipo
            };
            return dirittiDittaReturn;
        }
    }
}
