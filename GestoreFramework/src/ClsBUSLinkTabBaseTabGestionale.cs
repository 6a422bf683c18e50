/*
 * Maps one configuration record that links a base table, identified by business company and
 * base-table code, to a table of the management system. The record also carries a WHERE filter, a
 * company-code column and an active flag, and is converted to and from the
 * DB.BUS_LinkTabBaseTabGestionale data record. The loaders turn DB rows into instances through a
 * private static mapper, while Insert, Update and Delete build a fresh DB record from the current
 * properties and call it. The field-level links are read through LinkCampi, which reloads them on
 * every read. Validation gathers all problems into one newline-joined message, and ValidaDati
 * reports a non-empty message as a blocking error.
 */
using System;
using System.Collections.Generic;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsBUSLinkTabBaseTabGestionale : Cls_Base
    {
        #region Variabili locali

        private const string NomeClasse = "ClsBUSLinkTabBaseTabGestionale";
        /// <summary>
        /// Sender handed to the message handler by the static methods GetByPK and the DB mapper,
        /// which have no instance sender of their own.
        /// </summary>
        private static object senderStatico;
        private string aziendaBusiness;
        private int? codTabBase;
        private string descrTabBase;
        private string tabellaGestionale;
        private string filtroWhere;
        private string campoCodiceDittaGestionale;
        private bool attivo;
        /// <summary>
        /// Only stored and exposed: none of the methods here read it, and the DB mapper leaves it
        /// at its default of false.
        /// </summary>
        private bool isNew;

        /// <summary>
        /// Holds the last field-link collection that was loaded or assigned; MessaggioValida reuses
        /// it when it is already set, while the LinkCampi getter overwrites it with a fresh load.
        /// </summary>
        ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection linkCampi;
        #endregion

        #region Costruttori

        public ClsBUSLinkTabBaseTabGestionale() : base()
        { }

        public ClsBUSLinkTabBaseTabGestionale(object sender) : base(sender)
        { }

        #endregion

        #region Proprietà

        public string AziendaBusiness { get { return aziendaBusiness; } set { aziendaBusiness = value; } }
        public int? CodTabBase { get { return codTabBase; } set { codTabBase = value; } }
        public string DescrTabBase { get { return descrTabBase; } set { descrTabBase = value; } }
        public string TabellaGestionale { get { return tabellaGestionale; } set { tabellaGestionale = value; } }
        public string FiltroWhere { get { return filtroWhere; } set { filtroWhere = value; } }
        public string CampoCodiceDittaGestionale { get { return campoCodiceDittaGestionale; } set { campoCodiceDittaGestionale = value; } }
        public bool Attivo { get { return attivo; } set { attivo = value; } }
        public bool IsNew { get { return isNew; } set { isNew = value; } }
        public ClsBUSLinkCampiTabBaseCampiGestionale.BUS_LinkCampiTabBaseCampiGestionale_Collection LinkCampi
        {
            get
            {   //eseguo l'aggiornameto della dcrizione dato che questa la prendo dalla tabella base
                // Each read first refreshes the link descriptions for this company and code, then
                // builds a new collection from a fresh read, so any collection assigned through
                // the setter is not what the getter returns. CodTabBase.Value throws
                // InvalidOperationException when CodTabBase is null, so the code must be set
                // before this property is read.
                ClsBUSLinkCampiTabBaseCampiGestionale.AggiornaDescrizione(AziendaBusiness, CodTabBase.Value);
                ClsBUSLinkCampiTabBaseCampiGestionale b = new ClsBUSLinkCampiTabBaseCampiGestionale();

                linkCampi = b.GetAllCollection(AziendaBusiness, CodTabBase.Value);
                return linkCampi;
            }
            // Fills only the cached field, which MessaggioValida can then use without a reload.
            set { linkCampi = value; }
        }

        #endregion

        #region Classi

        [Serializable]
        public class BUS_LinkTabBaseTabGestionale_Collection : List<ClsBUSLinkTabBaseTabGestionale>
        {
            /// <summary>
            /// Total row count for paging; it starts at 0, and the two GetAllCollection loaders
            /// here leave it at 0.
            /// </summary>
            int _totaleRighePerPaginazione = 0;

            public BUS_LinkTabBaseTabGestionale_Collection()
            { }

            public int TotaleRighePerPaginazione
            {
                set
                {
                    _totaleRighePerPaginazione = value;
                }
                get
                {
                    return _totaleRighePerPaginazione;
                }
            }
        }

        #endregion

        #region Funzioni Pubbliche
        /// <summary>
        /// Builds one message from every failed check, and an empty result means the record is
        /// valid. Each check after the first appends Environment.NewLine plus its text, so when
        /// only the filter is wrong the result is NewLine + "Il filtro non è corretto.".
        /// </summary>
        public string MessaggioValida()
        {
            string nomeMetodo = "MessaggioValida";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);


            // Logs the values under validation before they are checked, so the log shows what
            // produced the message written after it.
            GestoreFiles.ClsGestoreFiles.CustomLog("------------------------------------", false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Tabella Business File:" + descrTabBase, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Tabella Gestionale:" + TabellaGestionale, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Campo Gestionale:" + this.CampoCodiceDittaGestionale, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Filtro Gestionale:" + this.filtroWhere, false);

            string Messaggio = string.Empty;
            try
            {
                // The company check assigns rather than appends because it runs first; the
                // non-short-circuit | still triggers on either null or empty.
                if (aziendaBusiness == null | aziendaBusiness == string.Empty) Messaggio = "Il nome azienda non può essere nullo.";
                if (codTabBase == null) Messaggio += Environment.NewLine + "La tabella base non può essere nulla.";
                if (descrTabBase == null | descrTabBase == string.Empty) Messaggio += Environment.NewLine + "La Descrizione tabella  essere nulla.";
                if (tabellaGestionale == null | tabellaGestionale == string.Empty) Messaggio += Environment.NewLine + "In nome tabella gestionale  non può essere nullo.";
                ClsFiltro f = new ClsFiltro();
                // Reads the columns of the management table for the company; an empty column list
                // is taken to mean the table does not exist.
                var Cols = f.GetAllCololumns(aziendaBusiness, TabellaGestionale);
                if (Cols.Count == 0) Messaggio += Environment.NewLine + "La tabella del gestionale " + this.TabellaGestionale + " non esiste";
                // The filter is checked only when it differs from the empty string, and a false
                // result from ChekFiltro adds the filter error.
                if (filtroWhere != string.Empty && f.ChekFiltro(aziendaBusiness, filtroWhere, TabellaGestionale) == false) Messaggio += Environment.NewLine + "Il filtro non è corretto.";
                

                // Field links are loaded through LinkCampi only when none are cached. With a null
                // CodTabBase that load throws, and the catch below returns the exception text
                // instead.
                if (linkCampi == null)
                    this.linkCampi = LinkCampi;
                string ValidaRiga;
                // Appends each field link's own validation message when it is not empty.
                foreach (ClsBUSLinkCampiTabBaseCampiGestionale l in linkCampi)
                {
                    ValidaRiga = l.ValidaDatiMessaggio();

                    if (ValidaRiga != "") Messaggio += Environment.NewLine +ValidaRiga;
                }
                GestoreFiles.ClsGestoreFiles.CustomLog(Messaggio, false);

                return Messaggio;
            }
            catch (Exception ex)
            {
                // Returning the exception text instead of throwing makes any failure a non-empty,
                // hence invalid, result for ValidaDati.
                return ex.ToString();
            }
        }
        /// <summary>
        /// Returns true only for an empty message; otherwise the whole message goes to
        /// ClsGestioneMessaggi as a blocking error and false is returned.
        /// </summary>
        public bool ValidaDati()
        {
            string nomeMetodo = "ValidaDati";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            string messaggioErrore = "";
            messaggioErrore = MessaggioValida();
          
            if (messaggioErrore == string.Empty)
            {
                GestoreFiles.ClsGestoreFiles.CustomLog("Validazione corretta", false);
                return true;
            }
            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, messaggioErrore, ClsStrutture.enumTipoErrore.Bloccante);

            return false;
        }

        /// <summary>
        /// Copying the links between two companies is done entirely by the DB layer, and this
        /// method does not catch its exceptions.
        /// </summary>
        public static bool DuplicaAssociazioni(string AziendaBusinessOrigine, string AziendaBusinessDestinazione)
        {
            return DB.BUS_LinkTabBaseTabGestionale.DuplicaAssociazioni(AziendaBusinessOrigine, AziendaBusinessDestinazione);
        }


        public static bool AggiornaDescrizione(string AziendaBusiness)
        {
            return DB.BUS_LinkTabBaseTabGestionale.UpdateDescrizione(AziendaBusiness);
        }


        /// <summary>
        /// Converts every DB row for the company into an instance through the mapper. On an
        /// exception it reports a blocking error and returns null rather than a partial list, so
        /// callers must check for null.
        /// </summary>
        public BUS_LinkTabBaseTabGestionale_Collection GetAllCollection(string AziendaBusiness)
        {
            string nomeMetodo = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BUS_LinkTabBaseTabGestionale_Collection toret = new BUS_LinkTabBaseTabGestionale_Collection();
                List<DB.BUS_LinkTabBaseTabGestionale> tblCol = DB.BUS_LinkTabBaseTabGestionale.GetAllCollection(AziendaBusiness);
                foreach (DB.BUS_LinkTabBaseTabGestionale l in tblCol)
                {
                    toret.Add(GetLinkTabBaseTabGestionaleGestitiByDB(l));
                }
                return toret;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Same conversion and error handling as the per-company overload, but over the rows
        /// returned without a company filter.
        /// </summary>
        public BUS_LinkTabBaseTabGestionale_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BUS_LinkTabBaseTabGestionale_Collection toret = new BUS_LinkTabBaseTabGestionale_Collection();
                List<DB.BUS_LinkTabBaseTabGestionale> tblCol = DB.BUS_LinkTabBaseTabGestionale.GetAllCollection();
                foreach (DB.BUS_LinkTabBaseTabGestionale l in tblCol)
                {
                    toret.Add(GetLinkTabBaseTabGestionaleGestitiByDB(l));
                }
                return toret;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Returns null both when no row matches the key and after reporting an exception, so null
        /// alone does not tell the two apart. The object parameters are passed unchanged to
        /// GetByPk.
        /// </summary>
        public static ClsBUSLinkTabBaseTabGestionale GetByPK(object par_AziendaBusiness, object par_CodTabBase)
        {
            string nomeMetodo = "GetByPK";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.BUS_LinkTabBaseTabGestionale tipoDB = DB.BUS_LinkTabBaseTabGestionale.GetByPk(par_AziendaBusiness, par_CodTabBase);
                if (tipoDB != null)
                {
                    return GetLinkTabBaseTabGestionaleGestitiByDB(tipoDB);
                }
                else
                {

                    return null;
                }
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Builds a DB record from the current properties and returns that record's Insert result;
        /// on an exception it reports a blocking error and returns 0.
        /// </summary>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB().Insert();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        /// <summary>
        /// Uses the current property values, including AziendaBusiness and CodTabBase, which
        /// GetByPK takes as the key; on an exception it reports a blocking error and returns 0.
        /// </summary>
        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                return ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB().Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                // Child field links are deleted first, one by one from a fresh LinkCampi read, and
                // then the parent record. If a child delete throws, the parent is not deleted and
                // 0 is returned, while the children already deleted stay deleted.
                foreach (ClsBUSLinkCampiTabBaseCampiGestionale l in LinkCampi)
                {
                    l.Delete();
                }
                return ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }
        #endregion

        #region Funzioni Private

        /// <summary>
        /// Attivo maps "S" to true and any other value, null included, to false. IsNew and the
        /// field links are not filled here, so the links are loaded on the first LinkCampi read.
        /// </summary>
        private static ClsBUSLinkTabBaseTabGestionale GetLinkTabBaseTabGestionaleGestitiByDB(DB.BUS_LinkTabBaseTabGestionale tipoDB)
        {
            string nomeMetodo = "GetLinkTabBaseTabGestionaleGestitiByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new ClsBUSLinkTabBaseTabGestionale()
                {
                    Attivo = (tipoDB.Attivo == "S" ? true : false),
                    AziendaBusiness = tipoDB.AziendaBusiness,
                    CampoCodiceDittaGestionale=tipoDB.CampoCodiceDittaGestionale,
                    CodTabBase=tipoDB.CodTabBase,
                    DescrTabBase=tipoDB.DescrTabBase,
                    FiltroWhere=tipoDB.FiltroWhere,
                    TabellaGestionale=tipoDB.TabellaGestionale
                    
                    
                    
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }


        /// <summary>
        /// Reverse of the mapper: true becomes "S" and false becomes "N", so a stored "S" or "N"
        /// survives a round trip and any other stored value is written back as "N".
        /// </summary>
        private DB.BUS_LinkTabBaseTabGestionale ValorizzaRecordLinkTabBaseTabGestionaleGestitiByDB()
        {
            string nomeMetodo = "ValorizzaRecordMetadatoByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.BUS_LinkTabBaseTabGestionale record = new DB.BUS_LinkTabBaseTabGestionale
                {
                    Attivo = Attivo == true ? "S" : "N",
                    AziendaBusiness = AziendaBusiness,
                    CampoCodiceDittaGestionale = CampoCodiceDittaGestionale,
                    CodTabBase = CodTabBase,
                    DescrTabBase = DescrTabBase,
                    FiltroWhere = FiltroWhere,
                    TabellaGestionale = TabellaGestionale
                   
                    
                };
                return record;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        #endregion
    }
}
