/*
 * Manages links between the fields of a category and a column of a gestionale table, one instance
 * per linked field, keyed by company, object code, progressive type, category, category field,
 * series and register. Instances map to and from DB.BUS_Link_CampiOggetto_CampiCategoria records.
 * ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB and GetCorpoBF build records from an
 * instance. GetCorpoDB, GetByPk and GetCampiCategoriaTabGestionaleGestitiByDB build instances from
 * records for the getters. Insert, Update and Delete each build a fresh record from the current
 * properties and forward it to the DB layer. ValidaDatiMessaggio checks required fields, the
 * existence of the named column and the fit of its type and length; ValidaDati and
 * ControllaCorrettezzaCampi1 build on that message.
 */
using System;
using GestoreFramework;
using Utility;
using System.Web;
using DB;
using GestoreMessaggi;
using GestoreFiles;
using System.Collections.Generic;

namespace GestoreFramework
{
    /// <summary>
    /// One row of the field mapping. The key used by GetByPk and Insert is AziendaBusiness,
    /// CodOggetto, ProgressivoTipo, CodCategoria, CodiceCampoBed, Serie and Registro, while
    /// NomeCampoBus is the mapped gestionale column name.
    /// </summary>
    public class ClsCorpoAssociazioneCategoriaGestionale : Cls_Base 
    { 
        private const string NomeClasse = "CorpoAssociazioneCategoriaGestionale";
        /// <summary>
        /// Public static sender used by the static methods when reporting errors; being static, a
        /// single value is shared by every instance.
        /// </summary>
        public static object senderStatico;
        #region "Proprietà private"

        #region "Campi"
        private string _AziendaBusiness;
		private string _CodOggetto;
		private int? _ProgressivoTipo;
		private int? _CodCategoria;
		private string _NomeCampoBus;
        private int? _CodiceCampoBed;
		private string _Serie;
		private string _Registro;
        /// <summary>
        /// Defaults to a single space, the same value GetAllCollection passes to GetCorpoDB. It is
        /// only forwarded to ClsTestaAssociazioneCategoriaGestionale.GetByPK during validation, and
        /// neither record builder here writes it into a DB record.
        /// </summary>
        private string _FiltroWhere = " " ; 
        private bool _IsNew;
        #endregion
        #endregion

        #region "Proprietà pubbliche"
        /// <summary>
        /// Stores the sender in senderPerGestore, which the instance methods pass to GeneraErrore.
        /// </summary>
        public ClsCorpoAssociazioneCategoriaGestionale(object sender) : base(sender) 
        {
            senderPerGestore = sender;
        }

        /// <summary>
        /// Leaves senderPerGestore null; the object initializer in
        /// GetCampiCategoriaTabGestionaleGestitiByDB goes through this constructor.
        /// </summary>
        public ClsCorpoAssociazioneCategoriaGestionale()
        {
            senderPerGestore = null;
        }
        #region "Campi"
        
        public string AziendaBusiness
        { 
            get
            {
                return _AziendaBusiness;
            }
            set
            {
                _AziendaBusiness = value;
            }
        }
        
        public string CodOggetto
        { 
            get
            {
                return _CodOggetto;
            }
            set
            {
                _CodOggetto = value;
            }
        }
        
        public int? ProgressivoTipo
        { 
            get
            {
                return _ProgressivoTipo;
            }
            set
            {
                _ProgressivoTipo = value;
            }
        }
        
        public int? CodCategoria
        { 
            get
            {
                return _CodCategoria;
            }
            set
            {
                _CodCategoria = value;
            }
        }
        
        public string NomeCampoBus
        { 
            get
            {
                return _NomeCampoBus;
            }
            set
            {
                _NomeCampoBus = value;
            }
        }
        
        public int? CodiceCampoBed
        { 
            get
            {
                return _CodiceCampoBed;
            }
            set
            {
                _CodiceCampoBed = value;
            }
        }

        public string Serie
        { 
            get
            {
                return _Serie;
            }
            set
            {
                _Serie = value;
            }
        }
        
        public string Registro
        { 
            get
            {
                return _Registro;
            }
            set
            {
                _Registro = value;
            }
        }

        public string FiltroWhere
        {
            get
            {
                return this._FiltroWhere;
            }
            set
            {
                this._FiltroWhere = value;
            }
        }
        public bool IsNew
        { 
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion
        #endregion

        #region "Metodi privati"
        #endregion

        #region "Metodi pubblici"
        #region Classiche
        /// <summary>
        /// Acts as an upsert. It builds a record from the properties and looks it up by the full
        /// seven-part key, then calls Insert when nothing is found or Update otherwise, returning
        /// the DB layer's int. If the record builder returns null, reading t.AziendaBusiness
        /// throws, so the catch reports the error and returns 0; 0 is also the result for any other
        /// exception.
        /// </summary>
        public int Insert()
        {
            string NomeFunzione = "Insert";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria t = ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();
                if (DB.BUS_Link_CampiOggetto_CampiCategoria.GetByPk(t.AziendaBusiness, t.CodOggetto, t.ProgressivoTipo, t.CodCategoria, t.CodiceCampoBed, t.Serie, t.Registro)==null)
                {
                    return t.Insert();
                }
                else
                {
                    return t.Update();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        /// <summary>
        /// Updates without the existence check that Insert does; the result is the DB layer's
        /// return value, or 0 after a reported exception.
        /// </summary>
        public int Update()
        {
            string NomeFunzione = "Update";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria t = ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();
                return t.Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        /// <summary>
        /// Builds the record the same way as Update and returns the DB layer's Delete result, or 0
        /// after a reported exception.
        /// </summary>
        public int Delete()
        {
            string NomeFunzione = "Delete";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            
            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria t = ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB();
                return t.Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        #endregion
        #region "Funzioni di servizio"

        #region custom per la form delle configurazioni
        /// <summary>
        /// Copies the eight mapping properties into a new DB record. IsNew and FiltroWhere are not
        /// set, so IsNew keeps the DB record's own initial value, unlike GetCorpoBF, which copies
        /// IsNew.
        /// </summary>
        private DB.BUS_Link_CampiOggetto_CampiCategoria ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB()
        {
            string NomeFunzione = "ValorizzaRecordLinkCampoCategoriaTabGestionaleGestitiByDB";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria Link = new BUS_Link_CampiOggetto_CampiCategoria()
                {
                    AziendaBusiness = this.AziendaBusiness,
                    CodCategoria = this.CodCategoria
                    ,
                    CodiceCampoBed = this.CodiceCampoBed
                   ,
                    CodOggetto = this.CodOggetto
                   ,
                    NomeCampoBus = this.NomeCampoBus
                    ,
                    ProgressivoTipo = this.ProgressivoTipo
                    ,
                    Registro = this.Registro
                    ,
                    Serie = this.Serie
                };
                return Link;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }


        }

        /// <summary>
        /// Returns an empty string when the mapping passes, otherwise the first problem found.
        /// Required fields are checked in order (company, category, category field, gestionale
        /// column name), and the method stops at the first missing one; CodOggetto,
        /// ProgressivoTipo, Serie and Registro are not required here. Exceptions are not reported
        /// but returned as text, so a failure such as a missing StrutturaProspettive row (Campo
        /// null) also yields a non-empty message.
        /// </summary>
        public string ValidaDatiMessaggio()
        {
            string NomeFunzione = "ValidaDati";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            string sMsgRit= String.Empty;
            try 
            {
                if ((AziendaBusiness == null) | (AziendaBusiness == String.Empty))
                 { 
                    sMsgRit = "Il nome azienda non può essere nullo.";
                    return sMsgRit;
                 }
                 if (CodCategoria==null)
                 {
                     sMsgRit +=  "La categoria non può essere nulla.";
                     return sMsgRit;
                 }
                if (CodiceCampoBed == null)
                 { 
                    sMsgRit += "Il campo della categoria non può essere nullo.";
                    return sMsgRit;
                 }
                 
                 if ((NomeCampoBus == null) | (NomeCampoBus == String.Empty))
                 { 
                    sMsgRit += "Il nome campo gestionale non può essere nullo.";
                    return sMsgRit;
                 }
                 // The table name comes from the header row with the same key and filter. If no
                 // header exists the name stays empty, and the column lookup below runs with an
                 // empty table name.
                 string NomeTabella=String.Empty;
                 ClsTestaAssociazioneCategoriaGestionale oTestataApp = 
                     ClsTestaAssociazioneCategoriaGestionale.GetByPK(AziendaBusiness, CodOggetto, ProgressivoTipo, CodCategoria, Serie, Registro,FiltroWhere);
                 if (oTestataApp!=null)
                 {
                     NomeTabella = oTestataApp.TabellaGestionale;
                 }
                 //verifica se la colonna NomeCampoBus esiste davvero
                DB.filtro Colonna  = ClsFiltro.GetTipoColonna(AziendaBusiness,NomeTabella, NomeCampoBus);
                string sMsgApp = "";
                // A missing column ends validation here with a message naming both the column and
                // the table.
                if (Colonna==null)
                {
                    sMsgApp = " Il campo del gestionale: " + NomeCampoBus + " della tabella " + NomeTabella + " NON esiste nel database del gestionale " + sMsgApp;
                    sMsgRit += sMsgApp;
                    return sMsgRit;
                }
                 //verifichiamo se tipo e lunghezza possono combaciare
                 DB.StrutturaProspettive Campo = DB.StrutturaProspettive.GetByPk(CodCategoria, CodiceCampoBed);
                 // Colonna.tipo is parsed as an integer type code. TryParse leaves 0 when the text
                 // is not numeric ("abc" gives 0), and that 0 is what ConfrontaCampi receives.
                 int nTipoNum = 0;
                 Int32.TryParse(Colonna.tipo, out nTipoNum);

                 // ConfrontaCampi compares the category field's type and length with the column's
                 // description and type code, and fills sMsgApp. On a mismatch the message is
                 // prefixed with both field names, including the Business File table description
                 // when DB.Tabelle has a row for the field's CodScheda.
                 if (!(ClsUtilityCompareCampi.ConfrontaCampi(Campo.Tipo, Campo.Lunghezza, Colonna.descrizione, nTipoNum, out sMsgApp)))
                 {
                    DB.Tabelle TabellaApp =DB.Tabelle.GetByPk(Campo.CodScheda);
                     if (TabellaApp!=null)
                     {
                        sMsgApp = " Il confronto tra  il campo " + Campo.Nome + " della tabella" + TabellaApp.Descrizione + " di Business File  e il campo  " + NomeCampoBus + " della tabella " + NomeTabella + " del gestionale : " + sMsgApp;
                    
                     }
                     else
                     {
                        sMsgApp = " Il confronto tra  il campo " + Campo.Nome + " della tabella  di Business File  e il campo  " + NomeCampoBus + " della tabella " + NomeTabella + " del gestionale : " + sMsgApp;
                    
                     }
                 }

                 // sMsgApp is appended whether or not the comparison passed. The result is
                 // therefore empty only when ConfrontaCampi leaves an empty message, and any text
                 // it returns on success still makes ValidaDati return false.
                 sMsgRit += sMsgApp;
                 return sMsgRit;
            }
            catch (Exception ex)
            {
                return ex.ToString();
            }
        }

        /// <summary>
        /// Logs the ValidaDatiMessaggio result without letting it affect the return value, then
        /// reads the rows that GetCampiUnivociMappati returns for this header. A row whose Univoco
        /// column is "S" is logged and makes the method return false at once. Any other row is
        /// logged only as a warning and the loop continues, so true means no such row was met. A
        /// null ProgressivoTipo or CodCategoria reaches the query as 0 through Convert.ToInt32.
        /// Exceptions are reported with senderStatico and give false.
        /// </summary>
        public bool ControllaCorrettezzaCampi1()
        {
            string NomeFunzione = "ControllaCorrettezzaCampi";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                GestoreFiles.ClsGestoreFiles.CustomLog(ValidaDatiMessaggio(), true);
                System.Data.DataTable oTab = DB.QueryCustom.GetCampiUnivociMappati(this.AziendaBusiness, this.CodOggetto, Convert.ToInt32(this.ProgressivoTipo), Convert.ToInt32(this.CodCategoria), this.Serie, this.Registro);
                foreach(System.Data.DataRow Riga in oTab.Rows)
                {
                    if(Riga["Univoco"].ToString().Equals("S"))
                    {
                        GestoreFiles.ClsGestoreFiles.CustomLog("Non è stato associato il campo'" + Riga["Descrizione"].ToString()  + " della tabella di "  + ClsFramework.TipoProgramma+ "; tale campo è univoco e pertanto deve necessariamente essere associato ad un qualche campo della tabella del gestionale", false);
                        return false;
                    }
                    else
                    {
                        GestoreFiles.ClsGestoreFiles.CustomLog("WARNING: Non è stato associato il campo " + Riga["Descrizione"].ToString() + " della tabella di " + ClsFramework.TipoProgramma + "; tale campo è obbligatorio e pertanto è consigliato che venga associato ad un qualche campo della tabella del gestionale. Tuttavia non associare tale campo non impedirà il corretto funzionamento della procedura di integrazione", false);
                        continue;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return false;
            }
        }
        /// <summary>
        /// Wraps ValidaDatiMessaggio. msg always receives that text, and the method returns true
        /// only when the text is empty. With bSendMsg the text is also raised as a blocking error
        /// through senderPerGestore.
        /// </summary>
        public bool ValidaDati(Boolean bSendMsg, ref String msg)
        {
            string NomeFunzione = "ValidaDati";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            msg= ValidaDatiMessaggio();
            
            if (msg == String.Empty)
            {
                return true;
            }
            else
            {
                if (bSendMsg)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, msg, ClsStrutture.enumTipoErrore.Bloccante);
                }
                return false;
            }
        }
        #endregion
        #region get

        /// <summary>
        /// Loads every link row without filters and converts each one through GetCorpoDB, with
        /// FiltroWhere set to a single space to match the field default. Errors are reported with
        /// senderStatico and give null.
        /// </summary>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection()
        {
            string NomeFunzione = "GetByCodice";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection oCollection = new CorpoAssociazioneCategoriaGestionale_Collection();

                foreach (DB.BUS_Link_CampiOggetto_CampiCategoria Tipo in DB.BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection())
                {
                    oCollection.Add(GetCorpoDB(Tipo, " "));
                }
                return oCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        /// <summary>
        /// Instance variant filtered on company, category and progressive type. Items come from
        /// GetCampiCategoriaTabGestionaleGestitiByDB, so unlike GetCorpoDB they carry no IsNew
        /// value from the record.
        /// </summary>
        public CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection_old(string AziendaBusiness, int CodCategoria, int ProgrTipo)
        {
            string NomeFunzione = "GetAllCollection";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection oCollection = new CorpoAssociazioneCategoriaGestionale_Collection();

                foreach (DB.BUS_Link_CampiOggetto_CampiCategoria Tipo in DB.BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(AziendaBusiness, CodCategoria, ProgrTipo))
                {
                    oCollection.Add(GetCampiCategoriaTabGestionaleGestitiByDB(Tipo));
                }
                return oCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Same as GetAllCollection_old with the object code added to the DB filter; errors are
        /// reported with this instance's senderPerGestore.
        /// </summary>
        public CorpoAssociazioneCategoriaGestionale_Collection GetAllCollection(string AziendaBusiness, int CodCategoria, string CodOggetto, int ProgrTipo)
        {
            string NomeFunzione = "GetAllCollection";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection oCollection = new CorpoAssociazioneCategoriaGestionale_Collection();

                foreach (DB.BUS_Link_CampiOggetto_CampiCategoria Tipo in DB.BUS_Link_CampiOggetto_CampiCategoria.GetAllCollection(AziendaBusiness, CodCategoria, CodOggetto, ProgrTipo))
                {
                    oCollection.Add(GetCampiCategoriaTabGestionaleGestitiByDB(Tipo));
                }
                return oCollection;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Builds an instance through the parameterless constructor and property setters.
        /// senderPerGestore is therefore null, FiltroWhere keeps its single-space default and IsNew
        /// stays false.
        /// </summary>
        private ClsCorpoAssociazioneCategoriaGestionale GetCampiCategoriaTabGestionaleGestitiByDB(BUS_Link_CampiOggetto_CampiCategoria tipoCampo)
        {
            string NomeFunzione = "GetCampiCategoriaTabGestionaleGestitiByDB";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsCorpoAssociazioneCategoriaGestionale Tab = new ClsCorpoAssociazioneCategoriaGestionale
                {
                    AziendaBusiness = tipoCampo.AziendaBusiness
               ,
                    CodCategoria = tipoCampo.CodCategoria
               ,
                    CodiceCampoBed = tipoCampo.CodiceCampoBed
              ,
                    CodOggetto = tipoCampo.CodOggetto
              ,
                    NomeCampoBus = tipoCampo.NomeCampoBus
               ,
                    ProgressivoTipo = tipoCampo.ProgressivoTipo
               ,
                    Registro = tipoCampo.Registro
               ,
                    Serie = tipoCampo.Serie
                };

                return Tab;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetCorpoDB for callers holding an instance: copies the key fields,
        /// NomeCampoBus and IsNew into a new DB record, leaving FiltroWhere out. A null t throws on
        /// the first field read, which is reported and gives null.
        /// </summary>
        public static DB.BUS_Link_CampiOggetto_CampiCategoria GetCorpoBF(ClsCorpoAssociazioneCategoriaGestionale t)
        {
            string NomeFunzione = "GetCorpoBF";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.BUS_Link_CampiOggetto_CampiCategoria BusTestaGabbia = new BUS_Link_CampiOggetto_CampiCategoria()
                {
                    AziendaBusiness = t._AziendaBusiness
                    ,
                    CodCategoria = t._CodCategoria
                    ,
                    CodiceCampoBed = t._CodiceCampoBed

                    ,
                    CodOggetto = t._CodOggetto
                    ,
                    IsNew = t.IsNew
                    ,
                    NomeCampoBus = t.NomeCampoBus
                    ,
                    ProgressivoTipo = t.ProgressivoTipo
                    ,
                    Registro = t.Registro
                    ,
                    Serie = t.Serie

                };

                return BusTestaGabbia;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }

        }
        /// <summary>
        /// Delegates with bToLower false, keeping the column name's stored case.
        /// </summary>
        private static ClsCorpoAssociazioneCategoriaGestionale GetCorpoDB(BUS_Link_CampiOggetto_CampiCategoria t,string sFiltrowhere ) 
        {
            return  GetCorpoDB(t, sFiltrowhere, false);
        }
        /// <summary>
        /// Fills a new instance's fields directly from the record, including IsNew, and stores the
        /// caller's filter in FiltroWhere. With bToLower the column name is lower-cased, e.g.
        /// "CodCli" becomes "codcli". A null NomeCampoBus then throws, the error is reported and
        /// null is returned, and callers add that null to their lists as an item.
        /// </summary>
        private static ClsCorpoAssociazioneCategoriaGestionale GetCorpoDB(BUS_Link_CampiOggetto_CampiCategoria t,string sFiltrowhere, bool bToLower)
        {
            string NomeFunzione = "GetCorpoDB";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                ClsCorpoAssociazioneCategoriaGestionale tBusGab = new ClsCorpoAssociazioneCategoriaGestionale(null);
                tBusGab._AziendaBusiness = t.AziendaBusiness;
                tBusGab._CodCategoria = t.CodCategoria;
                tBusGab._CodiceCampoBed = t.CodiceCampoBed;
                tBusGab._CodOggetto = t.CodOggetto;
                tBusGab._NomeCampoBus = t.NomeCampoBus;
                tBusGab._IsNew = t.IsNew;
                tBusGab._NomeCampoBus = t.NomeCampoBus;
                if (bToLower)
                {
                    tBusGab._NomeCampoBus = tBusGab._NomeCampoBus.ToLower();
                }
                tBusGab._ProgressivoTipo = t.ProgressivoTipo;
                tBusGab._Registro = t.Registro;
                tBusGab._Serie = t.Serie;
                tBusGab._FiltroWhere = sFiltrowhere;
                return tBusGab;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Looks up one link by its seven-part key. When the DB layer finds nothing, the method
        /// still returns a new instance with its fields unset, so a missing row shows as a null
        /// AziendaBusiness rather than a null result. Null comes back only after a reported
        /// exception, and FiltroWhere keeps its default.
        /// </summary>
        public static ClsCorpoAssociazioneCategoriaGestionale GetByPk(Object par_AziendaBusiness, Object par_CodOggetto, Object par_ProgressivoTipo, Object par_CodCategoria, Object par_CodiceCampoBed, Object par_Serie, Object par_Registro)
        {
            string NomeFunzione = "GetByPk";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsCorpoAssociazioneCategoriaGestionale tBusGab = new ClsCorpoAssociazioneCategoriaGestionale(null);
                DB.BUS_Link_CampiOggetto_CampiCategoria BusTestaGabbia = DB.BUS_Link_CampiOggetto_CampiCategoria.GetByPk(par_AziendaBusiness, par_CodOggetto, par_ProgressivoTipo, par_CodCategoria, par_CodiceCampoBed, par_Serie, par_Registro);
                if (BusTestaGabbia != null)
                {
                    tBusGab._AziendaBusiness = BusTestaGabbia.AziendaBusiness;
                    tBusGab._CodCategoria = BusTestaGabbia.CodCategoria;
                    tBusGab._CodiceCampoBed = BusTestaGabbia.CodiceCampoBed;
                    tBusGab._IsNew = BusTestaGabbia.IsNew;
                    tBusGab._NomeCampoBus = BusTestaGabbia.NomeCampoBus;
                    tBusGab._ProgressivoTipo = BusTestaGabbia.ProgressivoTipo;
                    tBusGab._Registro = BusTestaGabbia.Registro;
                    tBusGab._Serie = BusTestaGabbia.Serie; 
                    
                }
                return tBusGab;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Delegates with bTolower false.
        /// </summary>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetByTestata(Object par_AziendaBusiness, Object par_CodOggetto, Object par_CodCategoria, Object par_ProgressivoTipo, Object par_Serie, Object par_Registro, string par_FiltroWhere)
        {
            return GetByTestata(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, par_ProgressivoTipo, par_Serie, par_Registro, par_FiltroWhere, false);
        }
        /// <summary>
        /// Returns all link rows under one header, converting each through GetCorpoDB with the
        /// given filter string stored on every item. A null list from the DB layer gives an empty
        /// collection, and an exception gives null.
        /// </summary>
        public static CorpoAssociazioneCategoriaGestionale_Collection GetByTestata(Object par_AziendaBusiness, Object par_CodOggetto, Object par_CodCategoria, Object par_ProgressivoTipo, Object par_Serie, Object par_Registro, string par_FiltroWhere, bool bTolower)
        {
            string NomeFunzione = "GetByTestata";
            string sMetodoChiamante = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                CorpoAssociazioneCategoriaGestionale_Collection oLista = new CorpoAssociazioneCategoriaGestionale_Collection();
                
                DB.BUS_Link_CampiOggetto_CampiCategoria_Collection ListaDb = DB.BUS_Link_CampiOggetto_CampiCategoria.GetByTestata(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, par_ProgressivoTipo, par_Registro, par_Serie);
                if (ListaDb != null)
                {
                    foreach (DB.BUS_Link_CampiOggetto_CampiCategoria  tBusiness in ListaDb)
                    {
                            oLista.Add(GetCorpoDB(tBusiness, par_FiltroWhere, bTolower));
                            
                    }
                }

                return oLista;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }
        #endregion 
        #endregion

        #endregion
    }
    /// <summary>
    /// List of mapping instances returned by the getters; TotaleRighePerPaginazione is an extra
    /// value stored alongside the items.
    /// </summary>
    [Serializable]
    public class CorpoAssociazioneCategoriaGestionale_Collection : System.Collections.Generic.List<ClsCorpoAssociazioneCategoriaGestionale>
    {
        private int _totaleRighePerPaginazione;
        public CorpoAssociazioneCategoriaGestionale_Collection()
        {

        }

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
    }
}
