/*
 * Converts DB.FE_Stati records into ClsFE_Stati objects and offers static reads: one state by
 * code, one by its StatodocEasy value, a description, filtered lists and a raw DataTable. Every
 * object read goes through ValorizzaClasseByDB, which turns the stored "S"/"N" text flags into
 * booleans. For the code "RIF" it also replaces the deletability flag with a value read from the
 * parameter store, keyed by ClsFramework.CodiceDitta and ClsFramework.Login. Lookups catch
 * exceptions, report them through ClsGestioneMessaggi.GeneraErrore under a label built from
 * NomeClasse and a method name, and return null or false. The DataTable read instead hands the
 * exception text back through its ref argument.
 */
using System;
using System.Data;
using AccessoDB;
using GestoreMessaggi;
using Utility;


namespace GestoreFramework
{
    /// <summary>
    /// Exposes each state column as a property; ValorizzaRecord and ValorizzaClasseByDB convert
    /// between this class and DB.FE_Stati.
    /// </summary>
    public class ClsFE_Stati : Cls_Base
    {
        

        #region ATTRIBUTI Property

        private string _codice;
        private string _descr;
        private Nullable<int> _order;
        /// <summary>
        /// IsSdi and IsPa stay as strings and are copied unchanged in both directions, unlike the
        /// two boolean flags below.
        /// </summary>
        private string _IsSdi;
        private string _IsPa;
        private string _CodiceSdi;
        private string _CodicePA;
        /// <summary>
        /// Stored in the record as "S"/"N" text; held here as a boolean.
        /// </summary>
        private Boolean _FeRigenerabile ;
        private string _StatodocEasy;
        /// <summary>
        /// Holds the stored flag, except for code "RIF", where ValorizzaClasseByDB may replace it
        /// with the parameter value.
        /// </summary>
        private Boolean _IsCancellabileDocEasy;

        public string codice { get { return _codice; } set { _codice = value; } }
        public string descr { get { return _descr; } set { _descr = value; } }
        public Nullable<int> order { get { return _order; } set { _order = value; } }
        public string IsSdi { get { return _IsSdi; } set { _IsSdi = value; } }
        public string IsPa { get { return _IsPa; } set { _IsPa = value; } }
        public string CodiceSdi { get { return _CodiceSdi; } set { _CodiceSdi = value; } }
        public string CodicePA { get { return _CodicePA; } set { _CodicePA = value; } }
        public bool FeRigenerabile { get { return _FeRigenerabile; } set { _FeRigenerabile = value; } }
        public bool IsCancellabileDocEasy { get { return _IsCancellabileDocEasy; } set { _IsCancellabileDocEasy = value; } }
        public string StatodocEasy { get { return _StatodocEasy; } set { _StatodocEasy = value; } }
        #endregion

        /// <summary>
        /// Combined with each method name by Cls_Base.GetChiamante to build the caller label for
        /// error reports.
        /// </summary>
        const string NomeClasse = "ClsFE_Stati";

        #region COSTRUTTORI
        public ClsFE_Stati() : base() { }

        public ClsFE_Stati(Object senderPerGestore) : base(senderPerGestore)
        { }
        #endregion

        #region METODI PRIVATI
        /// <summary>
        /// Builds a DB record from the current properties; each boolean becomes "S" when true and
        /// "N" when false, for example FeRigenerabile true gives "S".
        /// </summary>
        private DB.FE_Stati ValorizzaRecord()
        {
            return new DB.FE_Stati
            {
                codice = codice,
                descr = descr,
                order = order,
                IsSdi = IsSdi,
                IsPa = IsPa,
                CodicePA = CodicePA,
                CodiceSdi = CodiceSdi,
                FeRigenerabile  = FeRigenerabile ? "S" : "N",
                IsCancellabileDocEasy = IsCancellabileDocEasy ? "S" : "N",
                StatodocEasy = StatodocEasy
            };

        }

        /// <summary>
        /// Every read in this class passes through here, so the "S"/"N" conversion and the "RIF"
        /// override apply to every object returned, though not to the DataTable read.
        /// </summary>
        private static ClsFE_Stati ValorizzaClasseByDB(DB.FE_Stati objDb)
        {

            ClsFE_Stati objTemp = new ClsFE_Stati();
            objTemp.codice = objDb.codice;
            objTemp.descr = objDb.descr;
            objTemp.order = objDb.order;
            objTemp.IsSdi = objDb.IsSdi;
            objTemp.IsPa = objDb.IsPa;
            objTemp.CodicePA = objDb.CodicePA;
            objTemp.CodiceSdi = objDb.CodiceSdi;
            // Only the exact string "S" gives true; "N", null, "s" or any other text gives false.
            objTemp.FeRigenerabile = objDb.FeRigenerabile == "S" ? true : false;
            objTemp.IsCancellabileDocEasy = objDb.IsCancellabileDocEasy == "S" ? true : false;
            // The code is upper-cased and trimmed first, so " rif" and "Rif" also match. codice is
            // dereferenced here, so a record with null codice throws, and the public caller
            // catches and reports the exception.
            if (objDb.codice.ToUpper().Trim() == "RIF") 
            {
                // Starts empty so the comparison below has a defined value even if GetValore
                // leaves it unchanged.
                string ValoreParametro = "";
                //per prendere il valore impostato da amministrazione lo stato di rifiutato (abilitato alla cancellazione su DocEasy si o no)
                //vado a prendere il valore del paramtro IsAbilitataCancellazioneDocEasyRiRifiutata.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.IsAbilitataCancellazioneDocEasyRiRifiutata, ClsFramework.CodiceDitta, ClsFramework.Login, out ValoreParametro))
                {
                    // As with the stored flag, only "S" enables deletion; any other parameter
                    // value disables it.
                    objTemp.IsCancellabileDocEasy = ValoreParametro == "S" ? true : false;
                }
            }
            objTemp.StatodocEasy = objDb.StatodocEasy;


            return objTemp;
        }
        #endregion


        #region METODI PUBBLICI

        /// <summary>
        /// Finds the state by its StatodocEasy value rather than by codice. The result goes through
        /// ValorizzaClasseByDB, so the "RIF" override applies. It returns false both when no state
        /// matches and when an exception is reported.
        /// </summary>
        public static bool IsFECancellabileDocEasy(string par_StatodocEasy)
        {

            // The label reported on error is "IsCancellabileDocEasy", not this method's own name.
            string NomeMetodo = "IsCancellabileDocEasy";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati objDb = DB.FE_Stati.GetByPkDocEasy(par_StatodocEasy);
                if (objDb != null)
                {
                    ClsFE_Stati ObjCls = ValorizzaClasseByDB(objDb);
                    return ObjCls.IsCancellabileDocEasy;
                }

                return false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);

                return false;
            }
        }
        /// <summary>
        /// Returns "" both when the code is not found and when GetByPk reported an error, so
        /// callers cannot tell these apart from the result.
        /// </summary>
        public static string GetDescrizioneStato(string codice)
        {

            ClsFE_Stati objTmp = GetByPk(codice);
            if (objTmp != null)
            {
                return objTmp.descr;
            }
            else
            {
                return "";
            }
        }
        /// <summary>
        /// Returns null for an unknown code and also after a reported exception.
        /// </summary>
        public static ClsFE_Stati GetByPk(string codice)
        {
            string NomeMetodo = "GetByPk";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati objDb = DB.FE_Stati.GetByPk(codice);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }
        /// <summary>
        /// A null result from the DB layer yields an empty collection; null is returned only after
        /// an exception. TotaleRighePerPaginazione is not set and stays 0.
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati_Collection colDb = DB.FE_Stati.GetAllCollection();
                ClsFE_Stati_Collection colTmp = new ClsFE_Stati_Collection();
                if (colDb != null)
                {
                    foreach (DB.FE_Stati objDb in colDb)
                    {
                        ClsFE_Stati obj = ValorizzaClasseByDB(objDb);
                        colTmp.Add(obj);
                    }
                }
                return colTmp;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }
        /// <summary>
        /// Same conversion as GetAllCollection but sourced from GetCollectionIsPA; errors are
        /// reported under the label "GetAllCollection".
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollectionPa()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati_Collection colDb = DB.FE_Stati.GetCollectionIsPA();
                ClsFE_Stati_Collection colTmp = new ClsFE_Stati_Collection();
                if (colDb != null)
                {
                    foreach (DB.FE_Stati objDb in colDb)
                    {
                        ClsFE_Stati obj = ValorizzaClasseByDB(objDb);
                        colTmp.Add(obj);
                    }
                }
                return colTmp;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }
        /// <summary>
        /// Sourced from GetCollectionIsStatoRigenerabile; same empty-versus-null rule as
        /// GetAllCollection, and errors are reported under "GetAllCollection".
        /// </summary>
        public static ClsFE_Stati_Collection GetCollectionIsStatoRigenerabile()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati_Collection colDb = DB.FE_Stati.GetCollectionIsStatoRigenerabile();
                ClsFE_Stati_Collection colTmp = new ClsFE_Stati_Collection();
                if (colDb != null)
                {
                    foreach (DB.FE_Stati objDb in colDb)
                    {
                        ClsFE_Stati obj = ValorizzaClasseByDB(objDb);
                        colTmp.Add(obj);
                    }
                }
                return colTmp;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }
        /// <summary>
        /// Sourced from GetCollectionIsSDI; same empty-versus-null rule as GetAllCollection, and
        /// errors are reported under "GetAllCollection".
        /// </summary>
        public static ClsFE_Stati_Collection GetAllCollectionSDI()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FE_Stati_Collection colDb = DB.FE_Stati.GetCollectionIsSDI();
                ClsFE_Stati_Collection colTmp = new ClsFE_Stati_Collection();
                if (colDb != null)
                {
                    foreach (DB.FE_Stati objDb in colDb)
                    {
                        ClsFE_Stati obj = ValorizzaClasseByDB(objDb);
                        colTmp.Add(obj);
                    }
                }
                return colTmp;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, NomeMetodoChiamante, ex.ToString(), enumTipoErrore.EccezioneNonGestita);
                return null;
            }
        }

        /// <summary>
        /// Returns the DB layer's table as it is, so flags keep their "S"/"N" text and the "RIF"
        /// override is not applied. On failure it returns false, puts the full exception text in
        /// errore, does not call GeneraErrore, and leaves dtElencoStati unchanged.
        /// </summary>
        public static bool GetAllCollectionDataTable(ref DataTable dtElencoStati, ref string errore)
        {
            string NomeMetodo = "GetAllCollectionDataTable";
            string NomeMetodoChiamante = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                dtElencoStati = DB.FE_Stati.GetAllCollectionDataTable();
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
}
