/*
 * Wraps one row of the object–category link table in editable properties and converts between it
 * and the DB.DIFF_LinkOggettiCategorie record used for persistence. ValorizzaRecordByDB builds a
 * fresh record from the instance fields for Insert, Update and Delete. The read methods turn each
 * returned record into a new instance and collect the results in the nested collection type.
 * Static helpers validate and create links and their field mappings, and copy link settings
 * between two business companies through DB.DIFF_Link_CampiOggetto_CampiCategoria. Failures are
 * reported through ClsGestioneMessaggi.GeneraErrore and turned into a null, 0 or false return
 * rather than an exception, so callers must check return values.
 */
using System;
using System.Collections.Generic;
using Microsoft.SqlServer.Server;
using System.Data.SqlTypes;
using GestoreMessaggi;
using Utility;
using System.Xml.Schema;
using System.Data.SqlClient;
using System.DirectoryServices;
using GestoreFiles;
using System.Data.OleDb;

namespace GestoreFramework
{
    /// <summary>
    /// An instance is one link identified by company, object code, object type, category, series
    /// and register; IsNew is copied into the DB record together with those six fields.
    /// </summary>
    public class ClsDIFF_LinkOggettiCategorie : Cls_Base
    {
        /// <summary>
        /// Names the six key fields in the same order that GetByPK passes them to
        /// DB.DIFF_LinkOggettiCategorie.GetByPk.
        /// </summary>
        public enum FieldExp { AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro }

        #region Metodi
        #endregion
        #region Costruttori
            public ClsDIFF_LinkOggettiCategorie()
			{
			}
			/// <summary>
			/// Forwards sender to Cls_Base. GetLinkCategoriaTabGestionaleGestitiByDB uses this
			/// overload with senderStatico, while the other builders in this class use the
			/// parameterless one.
			/// </summary>
			public ClsDIFF_LinkOggettiCategorie(object sender) : base (sender)
			{
			}
        #endregion
        #region Variabili

            private const string NomeClasse = "ClsDIFF_LinkOggettiCategorie";
            /// <summary>
            /// Static and shared by every instance. The static methods and some instance reads pass
            /// it to GeneraErrore as the sender. Nothing in this class assigns it, so it stays null
            /// until some caller sets it.
            /// </summary>
            public static object senderStatico;
            private string _AziendaBusiness;
            private string _CodOggetto;
            private string _TipologiaOggetto;
            /// <summary>
            /// Nullable so that MessaggioValida can detect an unset category; ValorizzaRecordByDB
            /// writes a null category to the database as 0.
            /// </summary>
            private int? _CodCategoria;
            private string _Serie;
            private string _Registro;
            /// <summary>
            /// Starts true for any instance built with a constructor. Besides the IsNew setter,
            /// only GetByAziendaBusCodOggetto and the two record converters overwrite it.
            /// </summary>
            private bool _IsNew = true;
        #endregion
        #region Proprietà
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
        //-------------------------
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
        //-------------------------
        public string TipologiaOggetto
        {
            get
            {
                return _TipologiaOggetto;
            }
            set
            {
                // A change counts as a key change only when the old and new values are both
                // non-empty and differ. The first assignment on a fresh object, clearing the
                // value, or re-assigning the same value all skip the database check.
                bool bChiave=value != string.Empty && value != null && value != _TipologiaOggetto && _TipologiaOggetto!=null && _TipologiaOggetto!=string.Empty;
                if (bChiave == true)
                {
                    // Reads all links for the current _AziendaBusiness and _CodOggetto, so those
                    // two must be set before TipologiaOggetto. If any link exists, the new value
                    // is dropped silently and the old type is kept. Example: with type A stored
                    // and links present for that company and object, setting B leaves A in place
                    // and reports nothing.
                    DB.DIFF_LinkOggettiCategorie_Collection colLink = DB.DIFF_LinkOggettiCategorie.GetByAziendaBusCodOggetto(_AziendaBusiness, _CodOggetto);
                    if (colLink.Count > 0)
                    {
                       return;
                    }
                }
                _TipologiaOggetto = value;

            }
        }
        //-------------------------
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
        //-------------------------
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
        //-------------------------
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
        //-------------------
        public int NN_CodCategoria
        {
            get
            {
                try
                {
                    // Convert.ToInt32 receives the nullable boxed as object, so a null category
                    // yields 0 instead of throwing. Example: CodCategoria null gives 0, and
                    // CodCategoria 7 gives 7.
                    return Convert.ToInt32(_CodCategoria);
                }
                catch
                {
                    return 0;
                }
            }
        }
        //-------------------------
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
        //-------------------------
        
        #endregion
        #region Funzioni

        public ClsDIFF_LinkOggettiCategorie GetByPK(object codice) 
        {
            string strNomeMetodo = "GetByPK";
            string chiamante = GetChiamante(NomeClasse, strNomeMetodo);            
            try
            {
                // The key comes from this instance's six fields, so a caller must fill
                // AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie and Registro
                // first. A missing row returns null, exactly like a logged failure.
                DB.DIFF_LinkOggettiCategorie linkDB = DB.DIFF_LinkOggettiCategorie.GetByPk(_AziendaBusiness, _CodOggetto, _TipologiaOggetto, _CodCategoria, _Serie, Registro);
                if (linkDB != null)
                    return GetDitteGestitiByDB(linkDB);
                else
                    return null;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        public int Insert()
        {
            String strNomeMetodo = "Insert";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // ValorizzaRecordByDB copies the current fields, including IsNew, into a new DB
                // record, and that record's Insert result is returned. A result of 0 signals
                // failure, and CreazioneAssociazioneCategorie_OggettiGestionale relies on this. If
                // the converter returns null, the resulting NullReferenceException is caught here
                // and also yields 0.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return 0;
            }
           
        }
               
        //------------------------------------
        public int Update()
        {
            String strNomeMetodo = "Update";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Builds the record from the current fields exactly as Insert does and returns the
                // DB layer's Update result, or 0 after logging any exception.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return 0;
            }            
        }
        //------------------------------------
        /// <summary>
        /// Delete dell'associazione oggetto-categoria
        /// </summary>
        /// <returns>Flag di riuscita della Delete</returns>
        public bool Delete()
        {
            String strNomeMetodo = "Delete";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // The DB record receives the current key fields, with a null category sent as 0;
                // any exception is logged and returned as false.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }

        }
        //------------------------------------
        private ClsDIFF_LinkOggettiCategorie GetDitteGestitiByDB(DB.DIFF_LinkOggettiCategorie ditteDB)
        {
            // Copies a DB record straight into the backing fields, bypassing the TipologiaOggetto
            // setter and its database check, and keeps the record's IsNew flag. GetByPK and
            // GetAllCollection both use it.
            String strNomeMetodo = "GetDitteGestitiByDB";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                ClsDIFF_LinkOggettiCategorie ditta = new ClsDIFF_LinkOggettiCategorie();
                ditta._AziendaBusiness = ditteDB.AziendaBusiness;
                ditta._CodCategoria = ditteDB.CodCategoria;
                ditta._CodOggetto = ditteDB.CodOggetto;
                ditta._IsNew = ditteDB.IsNew;
                ditta._Serie = ditteDB.Serie;
                ditta._TipologiaOggetto = ditteDB.TipologiaOggetto;
                ditta._Registro = ditteDB.Registro;
                return ditta;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        private DB.DIFF_LinkOggettiCategorie ValorizzaRecordByDB()
        {
            String strNomeMetodo = "ValorizzaRecordByDB";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // The reverse of GetDitteGestitiByDB: a fresh DB record receives every field of
                // this instance, so nothing from an earlier read is reused.
                DB.DIFF_LinkOggettiCategorie ditta = new DB.DIFF_LinkOggettiCategorie();
                ditta.AziendaBusiness = _AziendaBusiness;
                // A null category is stored as 0, so an instance with CodCategoria unset is
                // persisted with category 0. MessaggioValida is where a null category is rejected
                // beforehand.
                ditta.CodCategoria = _CodCategoria == null ? 0 : _CodCategoria;
                ditta.CodOggetto = _CodOggetto;               
                ditta.IsNew = _IsNew;
                ditta.Serie = _Serie;
                ditta.TipologiaOggetto = _TipologiaOggetto;
                ditta.Registro = _Registro;
               

                return ditta;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        
        /// <summary>
        /// Loads every link for one company and object, whatever its type, category, series or
        /// register. An empty collection is returned both when the DB returns null and when it
        /// returns no rows; null means an exception was logged.
        /// </summary>
        public ClsDIFF_LinkOggettiCategorie_Collection GetByAziendaBusCodOggetto(object aziendaBusiness, object codOggetto)
        {
            String strNomeMetodo = "GetByAziendaBusCodOggetto";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                DB.DIFF_LinkOggettiCategorie_Collection getByDB = DB.DIFF_LinkOggettiCategorie.GetByAziendaBusCodOggetto(aziendaBusiness, codOggetto);
                ClsDIFF_LinkOggettiCategorie_Collection lstCategorieOggetti = new ClsDIFF_LinkOggettiCategorie_Collection();
                if (getByDB == null)
                    return lstCategorieOggetti;
                foreach (DB.DIFF_LinkOggettiCategorie categoria in getByDB)
                {
                    ClsDIFF_LinkOggettiCategorie categoriaGestita = new ClsDIFF_LinkOggettiCategorie();
                    // ToString throws if the record's company is null, which makes the whole call
                    // a logged failure that returns null.
                    categoriaGestita.AziendaBusiness = categoria.AziendaBusiness.ToString();
                    categoriaGestita.CodCategoria = categoria.CodCategoria;
                    categoriaGestita.CodOggetto = categoria.CodOggetto;
                    // TipologiaOggetto goes through its setter, but this fresh instance has no
                    // stored type yet, so no database lookup takes place.
                    categoriaGestita.TipologiaOggetto = categoria.TipologiaOggetto;
                    categoriaGestita.Serie = categoria.Serie;
                    categoriaGestita.Registro = categoria.Registro;
                    // Marks the instance as an existing row, so a later Update or Delete passes
                    // IsNew false to the DB record.
                    categoriaGestita.IsNew = false;

                    lstCategorieOggetti.Add(categoriaGestita);
                }
                return lstCategorieOggetti;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        /// <summary>
        /// Static variant that also filters by object type. Its loop matches
        /// GetByAziendaBusCodOggetto except that IsNew is not set, so every returned item keeps the
        /// default true.
        /// </summary>
        public static ClsDIFF_LinkOggettiCategorie_Collection  GetByAzCodOggTipOgg(
            object aziendaBusiness, object codOggetto, object tipologiaOggetto)
        {
            String strNomeMetodo = "GetByAziendaBusCodOggetto";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                DB.DIFF_LinkOggettiCategorie_Collection getByDB =
                    DB.DIFF_LinkOggettiCategorie.GetByAzCodOggTipOgg(aziendaBusiness, codOggetto,
                   tipologiaOggetto);
                ClsDIFF_LinkOggettiCategorie_Collection lstCategorieOggetti =
                    new ClsDIFF_LinkOggettiCategorie_Collection();
                if (getByDB == null)
                    return lstCategorieOggetti;
                foreach (DB.DIFF_LinkOggettiCategorie categoria in getByDB)
                {
                    ClsDIFF_LinkOggettiCategorie categoriaGestita = new ClsDIFF_LinkOggettiCategorie();
                    categoriaGestita.AziendaBusiness = categoria.AziendaBusiness.ToString();
                    categoriaGestita.CodCategoria = categoria.CodCategoria;
                    categoriaGestita.CodOggetto = categoria.CodOggetto;
                    categoriaGestita.TipologiaOggetto = categoria.TipologiaOggetto;
                    categoriaGestita.Serie = categoria.Serie;
                    categoriaGestita.Registro = categoria.Registro;

                    lstCategorieOggetti.Add(categoriaGestita);
                }
                return lstCategorieOggetti;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }


        /// <summary>
        /// Ritorna tutte le righe della tabella delle associazioni oggetto-categoria
        /// </summary>
        /// <returns>Lista delle associazioni oggetto-categoria</returns>
        public ClsDIFF_LinkOggettiCategorie.ClsDIFF_LinkOggettiCategorie_Collection GetAllCollection()
        {
            String strNomeMetodo = "GetAllCollection";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Reads the whole table. Each record goes through GetDitteGestitiByDB, which keeps
                // the record's IsNew and adds a null entry to the list if that one conversion
                // fails.
                DB.DIFF_LinkOggettiCategorie_Collection getByDB = DB.DIFF_LinkOggettiCategorie.GetAllCollection();
                ClsDIFF_LinkOggettiCategorie_Collection lstCategorieOggetti = new ClsDIFF_LinkOggettiCategorie_Collection();
                if (getByDB == null)
                    return lstCategorieOggetti;
                foreach (DB.DIFF_LinkOggettiCategorie categoria in getByDB)
                    lstCategorieOggetti.Add(GetDitteGestitiByDB(categoria));
                return lstCategorieOggetti;  
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        /// <summary>
        /// Routine di duplica associazione campi oggetto - campi categoria tra aziende
        /// </summary>
        /// <param name="dbBusinessOrigine"></param>
        /// <param name="dbBusinessDestinazione"></param>
        /// <param name="codOggetto"></param>
        /// <returns></returns>
        public static bool DuplicaAssociazioniOggettoAziende(string dbBusinessOrigine, string dbBusinessDestinazione, string codOggetto)
        {
            String strNomeMetodo = "DuplicaAssociazioniOggettoAziende";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Origin and destination must differ; when they are equal, ValidaDuplicazione has
                // already reported the error and no copy is attempted. The copy itself, limited to
                // codOggetto, runs entirely in the DB layer.
                if (ValidaDuplicazione(dbBusinessOrigine, dbBusinessDestinazione))
                {
                    return DB.DIFF_Link_CampiOggetto_CampiCategoria.DuplicaAssociazioniOggettoAziende(
                            dbBusinessOrigine, dbBusinessDestinazione, codOggetto);
                }
                else
                    return false;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di inserimento duplicato Associazione Categorie-Oggetti x Ditte:" + exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }

        /// <summary>
        /// Routine di duplicazione associazione oggetti tra aziende
        /// </summary>
        /// <param name="dbBusinessOrigine"></param>
        /// <param name="dbBusinessDestinazione"></param>
        /// <returns></returns>
        public static bool DuplicaAssociazioneTraAziende(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            String strNomeMetodo = "DuplicaAssociazioneTraAziende";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                string strMessaggio = string.Empty;
                // The DB layer returns a success flag plus a message, and both must be clean for a
                // true result.
                if (DB.DIFF_Link_CampiOggetto_CampiCategoria.DuplicaAssociazioneTraAziende(
                    dbBusinessOrigine, dbBusinessDestinazione, out strMessaggio))
                {
                    // A non-empty message after a successful call is shown as Info under
                    // T_DIFF_ASSOCIAZIONI_NON_INSERITE, and the method returns false even though
                    // the DB call returned true.
                    if (!strMessaggio.Equals(string.Empty))
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.T_DIFF_ASSOCIAZIONI_NON_INSERITE, ClsStrutture.enumTipoErrore.Info, new string[] { strMessaggio });
                        return false;
                    }
                    return true;
                }
                return false;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di elaborazione duplicazione impostazioni associazione con gestionale tra aziende:" + exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }

        /// <summary>
        /// Validazione dei dati da duplicare
        /// </summary>
        /// <returns></returns>
        private static bool ValidaDuplicazione(string dbBusinessOrigine, string dbBusinessDestinazione)
        {
            String strNomeMetodo = "ValidaDuplicazione";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Ordinal, case-sensitive comparison, so "AZ1" and "az1" pass as different
                // companies. A null origin throws here, is logged as an internal error, and
                // returns false.
                if (dbBusinessOrigine.Equals(dbBusinessDestinazione))
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.DBAZIENDA_NOMINATIVO_ORIGINE_UGUALE_DEST, ClsStrutture.enumTipoErrore.Errore, new string[0]);
                    return false;
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di validazione duplicazione associazione categorie-oggetti tra aziende:" + exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }


        /// <summary>
        /// Valida Dati Inserimento e/o Aggiornamento Associazione oggetto con categoria
        /// </summary>
        /// <returns></returns>
        public bool ValidaDati(bool bTipoOggettoObbligatorio)
        {
            string strNomeMetodo = "ValidaDati";
            string chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            string strMessaggio = "";

            // MessaggioValida appends one sentence for each failed rule, so an empty string is the
            // only passing result. If it caught an exception, it returns the exception text
            // instead, which falls into the failure branch.
            strMessaggio = MessaggioValida(bTipoOggettoObbligatorio);

            if (strMessaggio == string.Empty)
            {
                ClsGestoreFiles.CustomLog("Validazione corretta", false);
                return true;
            }
            else
            {
                // The full concatenated text is sent out as a single Interno error.
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, strMessaggio, ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }

        /// <summary>
        /// Permette di duplica associazione categoria
        /// </summary>
        /// <param name="iCategoriaSel"></param>
        /// <param name="aziendaBus"></param>
        /// <param name="codiceOggetto"></param>
        /// <param name="strTipologiaOggetto"></param>
        /// <param name="iProgressivo"></param>
        /// <param name="tabellaGestionale"></param>
        /// <returns></returns>
        public static bool DuplicaAssociazioneCategorieOggetto(int iCategoriaSel, string aziendaBus, string codiceOggetto, string strTipologiaOggetto,
            int iProgressivo, string tabellaGestionale, string serieSel, string registroSel,string Serie,
            string Registro,string TipologiaOggetto)        
        {
            // Copies an existing link to a new type, series and register. The leading parameters
            // describe the target link, while Serie, Registro and TipologiaOggetto at the end
            // identify the source link whose field mappings are copied. Company, object and
            // category are the same for both. Steps run in order and stop at the first failure
            // without undoing earlier inserts, so a failure after the link is created leaves it
            // without some or all of its field mappings.
            bool bRet = true;
            try
            {
                //-- procediamo con la valorizzazione dell'elemento della categoria:
                if (ValidateAssociazioneCategorie_OggettiGestionale(iCategoriaSel, aziendaBus, codiceOggetto, strTipologiaOggetto, serieSel, registroSel,
                    true, true, false) == false)
                {
                    // Validation runs with bControllaTipoOggettoNonPresente true, so an existing
                    // link with the same six target values stops the method before anything is
                    // written.
                    return false;
                }
                //-- aggiorna l'associazione tra oggetto ministeriale/tipo documentale:
                if (CreazioneAssociazioneCategorie_OggettiGestionale(aziendaBus, codiceOggetto, iCategoriaSel, strTipologiaOggetto, serieSel, registroSel,
                    false, false, false, out iProgressivo, tabellaGestionale) == false)
                {
                    // The link is created with all three automatic flags false and
                    // tabellaGestionale as passed; iProgressivo receives -1 through the out
                    // parameter.
                    return false;
                }

                //-- se correttamente registrato:
                //-- estraiamo la lista dei campi associati alla categoria: 
                DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection colLinkCampi =
                    GetByTestata(aziendaBus, codiceOggetto, iCategoriaSel, TipologiaOggetto, Serie,Registro);
                // GetByTestata returns null after catching an exception, for example when the
                // source Serie, Registro or TipologiaOggetto is null. That case is treated like an
                // empty list: the link stays without field mappings and the method still returns
                // true.
                if (colLinkCampi != null)
                {
                    foreach (DB.DIFF_Link_CampiOggetto_CampiCategoria element in colLinkCampi)
                    {
                        // Each source mapping is re-inserted under the target type, series and
                        // register, with the same business field name and CodiceCampoBed converted
                        // to int. If that conversion throws, the outer catch turns it into false.
                        if (CreazioneAssociazioneCampiCategorie_CampiGestionale(aziendaBus, codiceOggetto, iCategoriaSel, strTipologiaOggetto, serieSel, registroSel,
                            element.NomeCampoBus, Convert.ToInt32(element.CodiceCampoBed)) == false)
                        {
                            return false;
                        }
                    }
                }
                bRet = true;
            }
            catch
            {
                // Exceptions raised in this method itself, such as from Convert.ToInt32, are not
                // reported; they only become a false result.
                bRet = false;
            }
            return bRet;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="par_AziendaBusiness"></param>
        /// <param name="par_CodOggetto"></param>
        /// <param name="par_CodCategoria"></param>
        /// <param name="par_TipologiaOggetto"></param>
        /// <param name="par_Serie"></param>
        /// <param name="par_Registro"></param>
        /// <returns></returns>
        public static DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection GetByTestata(object par_AziendaBusiness, object par_CodOggetto, object par_CodCategoria,
         object par_TipologiaOggetto, object par_Serie, object par_Registro)
        {
            String strNomeMetodo = "GetByTestata";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection lstlinkCampiDBGestita = new DB.DIFF_Link_CampiOggetto_CampiCategoria_Collection();
                // Type, series and register are converted with ToString before the query, so a
                // null in any of them throws and the method returns null after logging. Company,
                // object and category are passed through as objects.
                return DB.DIFF_Link_CampiOggetto_CampiCategoria.GetByAziendaBusCodOggetto(par_AziendaBusiness, par_CodOggetto, par_CodCategoria, par_TipologiaOggetto
                    .ToString(),par_Serie.ToString(),par_Registro.ToString());

            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        /// <summary>
        /// Permette di creare associazione tra oggetto del gestionale e categoria
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codOggetto"></param>
        /// <param name="codCategoria"></param>
        /// <param name="tipologiaOggetto"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="bArchiviazioneAutomatica"></param>
        /// <param name="bFascicolazioneAutomatica"></param>
        /// <param name="bArchiviazioneTramiteBarcode"></param>
        /// <param name="progressivoReturned"></param>
        /// <param name="tabellaGestionale"></param>
        /// <returns></returns>
        public static bool CreazioneAssociazioneCategorie_OggettiGestionale(string codAzienda, string codOggetto, int codCategoria, string tipologiaOggetto,
            string serie, string registro, bool bArchiviazioneAutomatica, bool bFascicolazioneAutomatica, bool bArchiviazioneTramiteBarcode, 
            out int progressivoReturned, string tabellaGestionale)
        {
            String strNomeMetodo = "CreazioneAssociazioneCategorie_OggettiGestionale";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            // Every exit path sets progressivoReturned to -1, so callers never receive a
            // progressive number from this method.
            int progEleProgressivoReturned = -1;
            try
            {
                // The business object is looked up on every call, even when tabellaGestionale is
                // supplied; it is used only to fill a blank tabellaGestionale.
                ClsBusOggetti oggetto = ClsBusOggetti.GetByPK(codOggetto);
                // Blank means empty after Trim, so "   " also triggers the fallback, while a null
                // tabellaGestionale throws at Trim and reaches the outer catch. Without a matching
                // business object, the method reports
                // T_DIFF_OGGETTO_BUSINESS_NON_TROVATO_DA_CODICE and returns false.
                if (tabellaGestionale.Trim().Equals(string.Empty))
                {
                    if (oggetto != null)
                        tabellaGestionale = oggetto.TabellaGestionale;
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.T_DIFF_OGGETTO_BUSINESS_NON_TROVATO_DA_CODICE, ClsStrutture.enumTipoErrore.Errore, new string[] { codOggetto });
                        progressivoReturned = progEleProgressivoReturned;
                        return false;
                    }
                }
                //------------------------------------
                try
                {
                    // The link is built through the public setters, with company and object set
                    // before TipologiaOggetto. On this fresh instance the type guard is skipped
                    // anyway, because no previous type is stored.
                    ClsDIFF_LinkOggettiCategorie linkProgressivo = new ClsDIFF_LinkOggettiCategorie();
                    linkProgressivo.AziendaBusiness = codAzienda;
                    linkProgressivo.CodOggetto = codOggetto;
                    linkProgressivo.CodCategoria = codCategoria;
                    linkProgressivo.TipologiaOggetto = tipologiaOggetto;
                    linkProgressivo.Serie = serie;
                    linkProgressivo.Registro = registro;
                    // Insert returns 0 after logging its own error, so this branch returns false
                    // without a second message. The inner catch only sees exceptions that escape
                    // Insert.
                    if (linkProgressivo.Insert() == 0)
                    {
                        progressivoReturned = progEleProgressivoReturned;
                        return false;
                    }
                }
                catch (Exception exc)
                {
                    ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.GENERICO_ERRORE_NEL_FRAMEWORK, ClsStrutture.enumTipoErrore.Interno, new string[] { exc.ToString() });
                    progressivoReturned = progEleProgressivoReturned;
                    return false;
                }
                //---------------------
                progressivoReturned = progEleProgressivoReturned;
                return true;
            }
            catch (Exception exc)
            {
                // Reached by exceptions outside the insert block, such as a null tabellaGestionale
                // or an exception thrown by ClsBusOggetti.GetByPK.
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di creazione associazione oggetti del gestionale - categorie " +
                    ClsFramework.TitoloProgramma + ":" + exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                progressivoReturned = -1;
                return false;
            }
        }

        /// <summary>
        /// Static query delegated to DB.DIFF_LinkOggettiCategorie.GetByDiversoDaCategoria with the
        /// six values in the order given. A null or empty DB result yields an empty collection; an
        /// exception yields null after logging.
        /// </summary>
        public static ClsDIFF_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_AziendaBusiness, object par_CodOggetto,
            object par_tipologiaOggetto, object par_Serie,
            object par_Registro, object par_CodCategoria)
        {
            String strNomeMetodo = "GetBy";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                ClsDIFF_LinkOggettiCategorie_Collection lstClsLinkCategorieDBGestita = new ClsDIFF_LinkOggettiCategorie_Collection();
                DB.DIFF_LinkOggettiCategorie_Collection lstlinkCategorieDB = DB.DIFF_LinkOggettiCategorie.GetByDiversoDaCategoria(par_AziendaBusiness, par_CodOggetto
                    , par_tipologiaOggetto, par_Serie, par_Registro, par_CodCategoria);
                if (lstlinkCategorieDB != null && lstlinkCategorieDB.Count > 0)
                {
                    foreach (DB.DIFF_LinkOggettiCategorie linkCatDB in lstlinkCategorieDB)
                    {
                        // Each record is converted by GetLinkCategoriaTabGestionaleGestitiByDB,
                        // which keeps its IsNew; a failed conversion adds a null entry.
                        lstClsLinkCategorieDBGestita.Add(GetLinkCategoriaTabGestionaleGestitiByDB(linkCatDB));
                    }
                }
                return lstClsLinkCategorieDBGestita;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }

        /// <summary>
        /// Estrae l'associazione gestita corrispondente al record DB che viene passato
        /// </summary>
        /// <param name="tipoDB">Associazione DB</param>
        /// <returns>Associazione gestita</returns>
        private static ClsDIFF_LinkOggettiCategorie GetLinkCategoriaTabGestionaleGestitiByDB(DB.DIFF_LinkOggettiCategorie tipoDB)
        {
            String strNomeMetodo = "GetLinkCategoriaTabGestionaleGestitiByDB";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Unlike GetDitteGestitiByDB, this passes senderStatico to the base constructor
                // and fills the instance through its setters. The TipologiaOggetto setter sees no
                // stored type yet, so it never queries the database here.
                ClsDIFF_LinkOggettiCategorie classeGestita = new ClsDIFF_LinkOggettiCategorie(senderStatico);
                classeGestita.AziendaBusiness = tipoDB.AziendaBusiness;
                classeGestita.CodCategoria = tipoDB.CodCategoria;
                classeGestita.CodOggetto = tipoDB.CodOggetto;
                classeGestita.IsNew = tipoDB.IsNew;
                classeGestita.Serie = tipoDB.Serie;
                classeGestita.TipologiaOggetto = tipoDB.TipologiaOggetto;
                classeGestita.Registro = tipoDB.Registro;
                return classeGestita;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, e.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return null;
            }
        }


        public static bool ValidateAssociazioneCategorie_OggettiGestionale(int codCategoria, string codAziendaBusiness, string codOggetto,
            string tipologiaOggetto, string serie, string registro,
           bool bControllaTipoOggettoNonPresente, bool bValidaSingoleColonne, bool bChiamatoInternamenteAForm)
        {

            String strNomeMetodo = "ValidateAssociazioneCategorie_OggettiGestionale";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // Only this flag changes the outcome; when it is false, the method returns true
                // without querying.
                if (bControllaTipoOggettoNonPresente)
                {
                    DB.DIFF_LinkOggettiCategorie_Collection colLink =
                        DB.DIFF_LinkOggettiCategorie.GetBy(codAziendaBusiness, codOggetto, tipologiaOggetto,
                        codCategoria, serie, registro);
                    // Any stored row matching all six values blocks the new link, and the error
                    // names the object type. Example: with a link already stored for company X,
                    // object O, type T, category 5, series S and register R, a second identical
                    // request returns false.
                    if (colLink != null && colLink.Count > 0)
                    {
                        ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, 
                            clsErrori.enumTipoErrore.T_DIFF_ASSOCIAZIONE_GIA_PRESENTE_TRAOGGETTO_E_TIPO_DOCUMENTALE_OND, ClsStrutture.enumTipoErrore.Errore, new string[] { tipologiaOggetto });
                        return false;
                    }
                }
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di validazione salvataggio associazione categorie " +
                    exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }


        /// <summary>
        /// Permette di creare associazione campi categoria - campi del gestionale
        /// </summary>
        /// <param name="codAzienda"></param>
        /// <param name="codOggetto"></param>
        /// <param name="codCategoria"></param>
        /// <param name="tipologiaOggetto"></param>
        /// <param name="serie"></param>
        /// <param name="registro"></param>
        /// <param name="nomeCampoBusiness"></param>
        /// <param name="codCampoBusinessFile"></param>
        /// <returns></returns>
        public static bool CreazioneAssociazioneCampiCategorie_CampiGestionale(string codAzienda, string codOggetto,
            int codCategoria, string tipologiaOggetto, string serie, string registro, string nomeCampoBusiness, int codCampoBusinessFile)
        {
            String strNomeMetodo = "CreazioneAssociazioneCampiCategorie_CampiGestionale";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            try
            {
                // The mapping record is built directly on the DB type, without a wrapper instance
                // or a duplicate check.
                DB.DIFF_Link_CampiOggetto_CampiCategoria objLinkCampo = new DB.DIFF_Link_CampiOggetto_CampiCategoria();
                objLinkCampo.AziendaBusiness = codAzienda;
                objLinkCampo.CodOggetto = codOggetto;
                objLinkCampo.TipologiaOggetto = tipologiaOggetto;
                objLinkCampo.CodCategoria = codCategoria;
                objLinkCampo.Serie = serie;
                objLinkCampo.Registro = registro;
                objLinkCampo.NomeCampoBus = nomeCampoBusiness;
                objLinkCampo.CodiceCampoBed = codCampoBusinessFile;
                // The method reports true whenever Insert returns without throwing, whatever
                // Insert returns, and false only after a logged exception.
                objLinkCampo.Insert();
                return true;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, "Si è verificata la seguente eccezione nella routine di creazione associazione campi del gestionale - campi " +
                    ClsFramework.TipoProgramma + ":" + exc.ToString(), ClsStrutture.enumTipoErrore.Interno);
                return false;
            }
        }

        #region Ritorna Messaggi di Validazione
        /// <summary>
        /// Restituisce un messaggio nel caso in cui la validazione del modello non sia corretta
        /// </summary>
        /// <param name="bTipoOggettoObbligatorio">Indica se il tipo oggetto è obbligatorio</param>
        /// <returns>Messaggi di validazione</returns>
        public String MessaggioValida(bool bTipoOggettoObbligatorio)
        {
            // Writes the key fields to the custom log before checking, then builds the message.
            // Each failed rule appends its sentence with no separator, so two failures read "Il
            // nome azienda non può essere nullo.Il codice oggetto non può essere nullo."
            String strNomeMetodo = "MessaggioValida";
            String chiamante = GetChiamante(NomeClasse, strNomeMetodo);
            GestoreFiles.ClsGestoreFiles.CustomLog("Codice Oggetto:" + CodOggetto, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Serie:" + _Serie, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("Registro:" + _Registro, false);
            GestoreFiles.ClsGestoreFiles.CustomLog("TipologiaOggetto:" + _TipologiaOggetto, false);
            string strMessaggio = string.Empty;
            try
            {
                // The single | evaluates both comparisons, and the result is the same as a
                // null-or-empty check.
                if (AziendaBusiness == null | AziendaBusiness == string.Empty)
                {
                    strMessaggio += "Il nome azienda non può essere nullo.";
                }
                // A null category matches this rule and the later one, so it adds two sentences. A
                // category that has a value never equals string.Empty below, because an int? is
                // never equal to a string.
                if (CodCategoria == null)
                {
                    strMessaggio += "La categoria non può essere nulla.";

                }
                if (CodOggetto == null || CodOggetto.Equals(string.Empty))
                {
                    strMessaggio += "Il codice oggetto non può essere nullo.";

                }
                if (CodCategoria == null || CodCategoria.Equals(string.Empty))
                {
                    strMessaggio += "La categoria  non può essere nulla.";
                }

                // The object type is checked only when the caller requests it; company, object
                // code and category are always required.
                if (bTipoOggettoObbligatorio)
                {
                    if (TipologiaOggetto == null || TipologiaOggetto.Equals(string.Empty))
                    {
                        strMessaggio += "Il tipo oggetto non può essere nullo.";
                    }
                }


                // The message, empty on success, is logged before being returned.
                GestoreFiles.ClsGestoreFiles.CustomLog(strMessaggio, false);
                return strMessaggio;
            }
            catch (Exception exc)
            {
                // The exception text is returned as if it were a validation message, so ValidaDati
                // treats any failure here as invalid data.
                return exc.ToString();
            }
        }
        #endregion
        #endregion

        #region Collection
        /// <summary>
        /// Serializable list of instances returned by the query methods. Its own senderStatico and
        /// NomeClasse are separate from the outer class's fields.
        /// </summary>
        [Serializable()]
        public class ClsDIFF_LinkOggettiCategorie_Collection : List<ClsDIFF_LinkOggettiCategorie>
        {
            #region Metodi
            public ClsDIFF_LinkOggettiCategorie_Collection()
            {
            }
            #endregion

            #region Variabili
                private const string NomeClasse = "ClsDIFF_LinkOggettiCategorie_Collection";
                public static object senderStatico;
                /// <summary>
                /// Holds a row total for paging. None of the query methods in this class assign it,
                /// so it stays 0 unless a caller sets it.
                /// </summary>
                private int _totaleRighePerPaginazione;
            #endregion

            #region Proprietà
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
            #endregion
        }
        #endregion

    }
}
