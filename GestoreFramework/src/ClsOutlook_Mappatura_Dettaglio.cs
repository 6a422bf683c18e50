/*
 * Manages the mapping between numbered fields of a category and Outlook field names, stored per
 * category code and email type in DB.Outlook_Mappatura_Dettaglio. Loaders convert DB rows through
 * ValorizzaClasseByDB, carrying numCampoCategoria and nomeCampoCategoria alongside the stored key
 * and Outlook field. Salva first checks each filled mapping against the category structure from
 * ClsStrutturaProspettive, then checks the default-category rule for the email type. Only then
 * does it hand all records, plus an "S" or "N" default flag, to
 * DB.Outlook_Mappatura_Dettaglio.Salva.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsOutlook_Mappatura_Dettaglio : Cls_Base
    {
        
        private int _Codicecategoria;
        private string _TipoEmail;
        private int _NumCampo;
        private string _CampoOutlook;

        private const string NomeClasse = "ClsOutlook_Mappatura_Dettaglio";

        #region Proprietà

        public int Codicecategoria
        {
            get { return _Codicecategoria; }
            set { _Codicecategoria = value; }
        }
        public string TipoEmail
        {
            get { return _TipoEmail; }
            set { _TipoEmail = value; }
        }
        public int NumCampo
        {
            get { return _NumCampo; }
            set { _NumCampo = value; }
        }
        public string CampoOutlook
        {
            get { return _CampoOutlook; }
            set { _CampoOutlook = value; }
        }

        /// <summary>
        /// Field number and name on the category side. Salva copies numCampoCategoria into NumCampo
        /// before saving, and ValorizzaRecord writes neither of these two properties to the record.
        /// </summary>
        public int numCampoCategoria { get; set;}
        public string nomeCampoCategoria { get; set;}
        #endregion

        #region Costruttori e distruttori

        public ClsOutlook_Mappatura_Dettaglio()
        {
        }

        public ClsOutlook_Mappatura_Dettaglio(object senderPerGestore) : base(senderPerGestore)
		{}

        #endregion

        #region Private methods

        private DB.Outlook_Mappatura_Dettaglio ValorizzaRecord()
        {
            DB.Outlook_Mappatura_Dettaglio objDB = new DB.Outlook_Mappatura_Dettaglio();
            
            objDB.Codicecategoria = Codicecategoria;
            objDB.TipoEmail = TipoEmail;
            objDB.NumCampo = NumCampo;
            objDB.CampoOutlook = CampoOutlook;
            
            return objDB;
        }

        /// <summary>
        /// Nullable columns leave their defaults when null; numCampoCategoria is copied without a
        /// null check, and nomeCampoCategoria only when present.
        /// </summary>
        private static ClsOutlook_Mappatura_Dettaglio ValorizzaClasseByDB(DB.Outlook_Mappatura_Dettaglio objDb)
        {
            ClsOutlook_Mappatura_Dettaglio objClassReturn = new ClsOutlook_Mappatura_Dettaglio();

            if (objDb.Codicecategoria.HasValue)
                objClassReturn.Codicecategoria = (int)objDb.Codicecategoria;
            if (objDb.TipoEmail != null)
                objClassReturn.TipoEmail = objDb.TipoEmail;
            if (objDb.NumCampo.HasValue)
                objClassReturn.NumCampo = (int)objDb.NumCampo;
            if (objDb.CampoOutlook != null)
                objClassReturn.CampoOutlook = objDb.CampoOutlook;
            if (objDb.nomeCampoCategoria != null)
                objClassReturn.nomeCampoCategoria = objDb.nomeCampoCategoria;
            objClassReturn.numCampoCategoria = objDb.numCampoCategoria;
            
            return objClassReturn;
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Every check runs before any write: the first mapping whose field type conflicts, or a
        /// clash on the default category, returns false with a message and nothing is saved. Items
        /// in listaDettaglio are still modified in place as they are processed, even when a later
        /// item makes the call fail.
        /// </summary>
        public static bool Salva(ClsOutlook_Mappatura_Dettaglio_Collection listaDettaglio, int codice, string Tipo,bool bDefault, out string errore)
        {
            try
            {
                errore = "";
                DB.Outlook_Mappatura_Dettaglio_Collection objDBColl = new DB.Outlook_Mappatura_Dettaglio_Collection();
                if (listaDettaglio != null)
                {
                    foreach (ClsOutlook_Mappatura_Dettaglio obj in listaDettaglio)
                    {
                        // Rows with no Outlook field chosen are left out of the saved set.
                        if (!string.IsNullOrEmpty(obj.CampoOutlook))
                        {
                            ClsStrutturaProspettive objStrutturaProspettive = ClsStrutturaProspettive.GetByCodiceNumCampo(codice, obj.numCampoCategoria);

                            // Only structure fields of Tipo "D" are type-checked, and the chosen
                            // Outlook property must then pass IsPropertyDataType; a missing
                            // structure entry skips the check.
                            if (objStrutturaProspettive != null && objStrutturaProspettive.Tipo == "D")
                            {
                                if (!new Utility.ClsOutlook().IsPropertyDataType(obj.CampoOutlook))
                                {
                                    errore = "Tipo dato categoria: '" + obj.nomeCampoCategoria + "' non conforme al campo '" + obj.CampoOutlook + "'";
                                    return false;
                                }
                            }

                            obj.Codicecategoria = codice;
                            obj.TipoEmail = Tipo;
                            // NumCampo, part of the stored key, is taken from the category field
                            // number.
                            obj.NumCampo = obj.numCampoCategoria;
                            objDBColl.Add(obj.ValorizzaRecord());
                        }
                    }
                }
                string sDefault = "N";
                if (bDefault)
                {
                    DB.Outlook_Mappatura_Testata_Collection objTestata = DB.Outlook_Mappatura_Testata.GetDefaultByTipo(Tipo);
                    if (objTestata != null)
                    {
                        // Passes only when no collection comes back, or when it holds exactly one
                        // default belonging to this category. For example, if the single default
                        // for the type is category 5, saving category 7 as default fails, while
                        // saving category 5 again passes.
                        if (objTestata.Count != 1 || objTestata[0].Codicecategoria != codice)
                        {
                            errore = "Esiste già una categoria di default per il tipo : '" + Tipo + "'";
                            return false;
                        }
                    }
                    sDefault = "S";
                }
                // The default flag is sent as "S" only when bDefault was requested and passed the
                // check above; otherwise it is "N".
                DB.Outlook_Mappatura_Dettaglio.Salva(objDBColl, codice, Tipo,sDefault);
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Returns the mapping for one category, email type and field number, or null when it is
        /// absent or after an exception has been reported.
        /// </summary>
        public static ClsOutlook_Mappatura_Dettaglio GetByPk(int codice, string Tipo, int numCampo)
        {
            string NomeMetodo = "GetByPk";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Mappatura_Dettaglio objDb = DB.Outlook_Mappatura_Dettaglio.GetByPk(codice, Tipo, numCampo);
                if (objDb != null)
                    return ValorizzaClasseByDB(objDb);
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }
        public static ClsOutlook_Mappatura_Dettaglio_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Mappatura_Dettaglio_Collection objDbColl = DB.Outlook_Mappatura_Dettaglio.GetAllCollection();
                ClsOutlook_Mappatura_Dettaglio_Collection objCSsClassReturn = new ClsOutlook_Mappatura_Dettaglio_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Outlook_Mappatura_Dettaglio objDb in objDbColl)
                    {
                        objCSsClassReturn.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objCSsClassReturn;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }
        /// <summary>
        /// Loads the field mappings for one category and email type through the DB query of the
        /// same name; returns an empty collection when the DB returns none and null after reporting
        /// an exception.
        /// </summary>
        public static ClsOutlook_Mappatura_Dettaglio_Collection GetCampiCategoriaOutlookDettagli(int par_Codicecategoria, string par_TipoEmail)
        {
            string NomeMetodo = "GetAllCollection";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try 
            {
                DB.Outlook_Mappatura_Dettaglio_Collection objDbColl = DB.Outlook_Mappatura_Dettaglio.GetCampiCategoriaOutlookDettagli(par_Codicecategoria,par_TipoEmail);
                ClsOutlook_Mappatura_Dettaglio_Collection objCSsClassReturn = new ClsOutlook_Mappatura_Dettaglio_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Outlook_Mappatura_Dettaglio objDb in objDbColl)
                    {
                        objCSsClassReturn.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objCSsClassReturn;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }
        #endregion
    }
    [Serializable]
    public class ClsOutlook_Mappatura_Dettaglio_Collection : List<ClsOutlook_Mappatura_Dettaglio>
    {
        private int _totaleRighePerPaginazione;

        public ClsOutlook_Mappatura_Dettaglio_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
