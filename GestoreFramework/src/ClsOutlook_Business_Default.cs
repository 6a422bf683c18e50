/*
 * Reads and saves the default business-object links stored in DB.Outlook_Business_Default, each
 * identified by category code, email type and business-object code. The static loaders turn DB
 * rows into objects through ValorizzaClasseByDB. They return an empty collection when the DB
 * returns none, and null after reporting an exception to GeneraErrore. Salva works the other way:
 * it keeps only the items marked Selezionato, stamps them with the given category and type, turns
 * them into records with ValorizzaRecord, and passes the whole set to the DB layer in one call.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsOutlook_Business_Default : Cls_Base
    {

        private int _Codicecategoria;
        private string _TipoEmail;
        private string _CodiceBusOggetti;
        /// <summary>
        /// Filled from the DB flag by ValorizzaClasseByDB and read by Salva to choose which items
        /// are saved.
        /// </summary>
        private bool _Selezionato;
        private string _Descrizione;

        private const string NomeClasse = "ClsOutlook_Business_Default";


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
        public string CodiceBusOggetti
        {
            get { return _CodiceBusOggetti; }
            set { _CodiceBusOggetti = value; }
        }
        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        public bool Selezionato
        {
            get { return _Selezionato; }
            set { _Selezionato = value; }
        }
		#endregion
        #region Costruttori e distruttori

        public ClsOutlook_Business_Default()
        {
        }

        public ClsOutlook_Business_Default(object senderPerGestore) : base(senderPerGestore)
		{}

        #endregion

        #region Private methods

        /// <summary>
        /// Copies only the three key fields; Descrizione and Selezionato are not written to the
        /// record.
        /// </summary>
        private DB.Outlook_Business_Default ValorizzaRecord()
        {
            DB.Outlook_Business_Default objDB = new DB.Outlook_Business_Default();
            
            objDB.Codicecategoria = Codicecategoria;
            objDB.TipoEmail = TipoEmail;
            objDB.CodiceBusOggetti = CodiceBusOggetti;
            return objDB;
        }

        /// <summary>
        /// Null columns leave the property at its default (0, null or false). The Selezionato
        /// column is text: exactly "S" gives true, and anything else, such as "N" or lowercase "s",
        /// gives false.
        /// </summary>
        private static ClsOutlook_Business_Default ValorizzaClasseByDB(DB.Outlook_Business_Default objDb)
        {
            ClsOutlook_Business_Default objClassReturn = new ClsOutlook_Business_Default();

            if (objDb.Codicecategoria.HasValue)
                objClassReturn.Codicecategoria = (int)objDb.Codicecategoria;
            if (objDb.TipoEmail != null)
                objClassReturn.TipoEmail = objDb.TipoEmail;
            if (objDb.CodiceBusOggetti != null)
                objClassReturn.CodiceBusOggetti = objDb.CodiceBusOggetti;
            if (objDb.Descrizione != null)
                objClassReturn.Descrizione = objDb.Descrizione;
            if (objDb.Selezionato != null)
                objClassReturn.Selezionato = objDb.Selezionato == "S"? true:false;
            return objClassReturn;
        }
        #endregion

        #region Public methods

        /// <summary>
        /// Looks up one row by its three key parts; returns null when none matches or on an
        /// exception, which is reported first.
        /// </summary>
        public static ClsOutlook_Business_Default GetByPk(int codice, string Tipo, string busOggetti)
        {
            string NomeMetodo = "GetByPk";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Business_Default objDb = DB.Outlook_Business_Default.GetByPk(codice, Tipo, busOggetti);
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
        public static ClsOutlook_Business_Default_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Business_Default_Collection objDbColl = DB.Outlook_Business_Default.GetAllCollection();
                ClsOutlook_Business_Default_Collection objCSsClassReturn = new ClsOutlook_Business_Default_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Outlook_Business_Default objDb in objDbColl)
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
        /// Rows for one category and email type, mapped one by one; an empty collection when the DB
        /// returns none, null on error.
        /// </summary>
        public static ClsOutlook_Business_Default_Collection GetDefaultBusinessForCategoriaTipo(int Codicecategoria, string TipoEmail)
        {
            string NomeMetodo = "GetDefaultBusinessForCategoriaTipo";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Business_Default_Collection objDbColl = DB.Outlook_Business_Default.GetDefaultBusinessForCategoriaTipo(Codicecategoria,TipoEmail);
                ClsOutlook_Business_Default_Collection objRetVal = new ClsOutlook_Business_Default_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Outlook_Business_Default objDb in objDbColl)
                    {
                        objRetVal.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objRetVal;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }
        /// <summary>
        /// Same flow as GetDefaultBusinessForCategoriaTipo but filtered by object code and email
        /// type.
        /// </summary>
        public static ClsOutlook_Business_Default_Collection GetDefaultBusinessForOggettoTipo(string CodiceOggetto, string TipoEmail)
        {
            string NomeMetodo = "GetDefaultBusinessForCategoriaTipo";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Outlook_Business_Default_Collection objDbColl = DB.Outlook_Business_Default.GetDefaultBusinessForOggettoTipo(CodiceOggetto, TipoEmail);
                ClsOutlook_Business_Default_Collection objRetVal = new ClsOutlook_Business_Default_Collection();
                if (objDbColl != null)
                {
                    foreach (DB.Outlook_Business_Default objDb in objDbColl)
                    {
                        objRetVal.Add(ValorizzaClasseByDB(objDb));
                    }
                }
                return objRetVal;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, nmeMetodoDaPassare, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.SystemError);
                return null;
            }
        }

        /// <summary>
        /// Saves the selected links for one category and email type. Items with Selezionato false
        /// are skipped, so they are absent from the collection passed on. Selected items have their
        /// Codicecategoria and TipoEmail overwritten in place, which changes the caller's objects.
        /// Exceptions are returned in errore rather than reported through GeneraErrore.
        /// </summary>
        public static bool Salva(ClsOutlook_Business_Default_Collection colloutlookBusiness, int Codicecategoria, string TipoEmail, out string errore)
        {
            string NomeMetodo = "Salva";
            string nmeMetodoDaPassare = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                errore = "";
                DB.Outlook_Business_Default_Collection objDBColl = new DB.Outlook_Business_Default_Collection();
                if (colloutlookBusiness != null)
                {
                    foreach (ClsOutlook_Business_Default obj in colloutlookBusiness)
                    {
                        if (obj.Selezionato == true)
                        {
                            obj.Codicecategoria = Codicecategoria;
                            obj.TipoEmail = TipoEmail;
                            objDBColl.Add(obj.ValorizzaRecord());
                        }
                    }
                }
                // Runs even when colloutlookBusiness is null or nothing is selected, passing an
                // empty collection with the given category and type.
                DB.Outlook_Business_Default.Salva(objDBColl, Codicecategoria, TipoEmail);
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return false;
            }
        }
        #endregion
    }
    [Serializable]
    public class ClsOutlook_Business_Default_Collection : List<ClsOutlook_Business_Default>
    {
        private int _totaleRighePerPaginazione;

        public ClsOutlook_Business_Default_Collection()
        { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
