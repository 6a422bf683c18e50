/*
 * Stores and retrieves saved layouts as DB.RecentLayout rows keyed by user, company and
 * identifier, and wraps each row in this business object. GetLayoutByIdentificatore,
 * GetByIdentificatore and SetLayout use the current ClsFramework.Login as the user and "*" as the
 * company. GetLayoutByIdentificatore reads the layout text, SetLayout replaces it by deleting and
 * reinserting, and ResetFilterLayout deletes every row the data layer returns for an identifier.
 * Writes go through ValorizzaRecordByDB and the row's own Insert, Update and Delete, and failures
 * are reported through ClsGestioneMessaggi.
 */
using System;
using System.Web;
using System.Runtime.Caching;
using DB;
using GestoreMessaggi;
using Utility;

namespace GestoreFramework
{
    public class ClsRecentLayout : Cls_Base
    {
        /// <summary>
        /// Static sender shared by all instances; GetDB and both GetByPk overloads report their
        /// errors against it.
        /// </summary>
        public static object senderStatico;
        private const string NomeClasse = "ClsRecentLayout";
        #region Costruttori
        public ClsRecentLayout()
            : base() { }
        public ClsRecentLayout(object senderPerGestore)
            : base(senderPerGestore) { }
        #endregion
        #region Class properties

        private string _Utente;
        private string _Ditta;
        /// <summary>
        /// Third key value passed to GetByPk; SetLayout fills it from Identificatore.ToString().
        /// </summary>
        private string _Identificatico;
        /// <summary>
        /// SetLayout stores Valore.ToString() here, and GetLayoutByIdentificatore returns it
        /// unchanged.
        /// </summary>
        private string _LayoutStr;
    
        public string Utente
        {
            get { return _Utente; }
            set { _Utente = value; }
        }
    
        public string Ditta
        {
            get { return _Ditta; }
            set { _Ditta = value; }
        }
    
        public string Identificatico
        {
            get { return _Identificatico; }
            set { _Identificatico = value; }
        }
    
        public string LayoutStr
        {
            get { return _LayoutStr; }
            set { _LayoutStr = value; }
        }
    
        #endregion
        #region Metodi di class
        /// <summary>
        /// Copies the four string fields from the row. A null db argument throws on first access,
        /// is reported as fatal and yields null.
        /// </summary>
        public static ClsRecentLayout GetDB( RecentLayout db)
        {
            const string NomeFunzione = "GetDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsRecentLayout cls = new ClsRecentLayout()
                {
                     Utente = db.Utente,
                     Ditta = db.Ditta,
                     Identificatico = db.Identificatico,
                     LayoutStr = db.LayoutStr,
                };
                return cls;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }
        /// <summary>
        /// Builds the row that the write methods act on from the current properties, with no
        /// transformation.
        /// </summary>
        public DB.RecentLayout ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB"; string NomeMetodoPerAspect = GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.RecentLayout rec = new DB.RecentLayout()
                {
                    Utente = Utente,
                    Ditta = Ditta,
                    Identificatico = Identificatico,
                    LayoutStr = LayoutStr,
                };
                return rec;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeMetodoPerAspect, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return null;
            }
        }

        /// <summary>
        /// Returns true for every instance, so validation never blocks Insert or Update.
        /// </summary>
        private bool Valida()
        {
            return true;
        }
        /// <summary>
        /// Returns true for every instance, so Delete always reaches the row.
        /// </summary>
        private bool ValidaCancellazione()
        {
            return true;
        }
        /// <summary>
        /// Returns the row's Insert result, or -1 after a caught exception reported as fatal.
        /// </summary>
        public int Insert()
        {
            const string nomeFunzione = "Insert";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Insert(); ;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }

        /// <summary>
        /// On failure, appends the exception message to strError instead of raising an error.
        /// Returns true whenever no exception occurs and ignores the row's Update result.
        /// </summary>
        public bool Update(ref string strError)
        {
            const string nomeFunzione = "Update";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return false; ;
                this.ValorizzaRecordByDB().Update();
                return true;
            }
            catch (Exception e)
            {
                strError += "Errore nell'aggiornamento  dei dati della consolle. Err: " + e.Message;
                return false;
            }
        }
        /// <summary>
        /// Returns the row's Update result, or -1 after a caught exception reported as fatal.
        /// </summary>
        public int Update()
        {
            const string nomeFunzione = "Update";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (!this.Valida())
                    return -1;
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        /// <summary>
        /// Deletes the row rebuilt from the current properties; SetLayout calls this to remove the
        /// previous layout before inserting.
        /// </summary>
        public int Delete()
        {
            const string nomeFunzione = "Delete";
            string strNomeFunzioneChiamante = Cls_Base.GetChiamante(NomeClasse, nomeFunzione);
            try
            {
                if (this.ValidaCancellazione())
                    return this.ValorizzaRecordByDB().Delete(); ;
                return -1;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale);
                return -1;
            }
        }
        /// <summary>
        /// The keys are typed as object and passed straight to the data layer. Returns null both
        /// for no match and for a caught exception.
        /// </summary>
        public static ClsRecentLayout GetByPk(object Utente, object Ditta, object Identificatore)
        {
            const string strFunzione = "GetByPK";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, strFunzione);
            try
            {
                DB.RecentLayout rec = DB.RecentLayout.GetByPk(Utente, Ditta, Identificatore);
                if (rec != null)
                {
                    return ClsRecentLayout.GetDB(rec);
                }
                return null;
            }
            catch (Exception e) { ClsGestioneMessaggi.GeneraErrore(senderStatico, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale); return null; }
        }

        #region Funzioni
        /// <summary>
        /// Returns "" instead of null when the current user has no layout under this identifier, so
        /// callers can treat a missing layout as empty text.
        /// </summary>
        public static string GetLayoutByIdentificatore(Object Identificatore)
        {
            ClsRecentLayout rec = ClsRecentLayout.GetByPk(ClsFramework.Login, "*", Identificatore);
            if (rec != null)
            {
                return rec.LayoutStr;
            }
            return "";
        }
        public static ClsRecentLayout GetByIdentificatore(Object Identificatore)
        {
            return ClsRecentLayout.GetByPk(ClsFramework.Login, "*", Identificatore);
        }
        /// <summary>
        /// Order matters: any existing row for the current user, "*" and the identifier is deleted
        /// first, so the insert never meets an old row with the same key values. With brest true,
        /// the method stops after the delete, which leaves no layout. There is no try block, so
        /// when brest is false a null Identificatore or Valore makes ToString throw out to the
        /// caller. The Delete and Insert results are ignored.
        /// </summary>
        public static void SetLayout(Object Identificatore, Object Valore, bool brest) //inserisce il layout
        {
            ClsRecentLayout rec = ClsRecentLayout.GetByIdentificatore(Identificatore);
            if (rec != null) rec.Delete();

            if (brest) return;
            
            rec = new ClsRecentLayout();
            rec.Ditta = "*";
            rec.Identificatico = Identificatore.ToString();
            rec.LayoutStr = Valore.ToString();
            rec.Utente = ClsFramework.Login;
            rec.Insert();
        }
        /// <summary>
        /// Deletes each DB row that the one-argument GetByPk returns. No user or company filter is
        /// added here, and each delete runs on the raw record, not through ValidaCancellazione.
        /// </summary>
        public static void ResetFilterLayout(Object Identificatore) //Cancella il layout del filtro
        {
            RecentLayout_Collection coll = ClsRecentLayout.GetRecordByIdentificatore(Identificatore);
            if (coll != null)
            {
                foreach (RecentLayout rec in coll) 
                {
                    rec.Delete();
                }
            }
        }
        /// <summary>
        /// Thin wrapper over the private one-argument GetByPk.
        /// </summary>
        private static DB.RecentLayout_Collection GetRecordByIdentificatore(Object Identificatore) //Recupera il Layout 
        {
            return GetByPk(Identificatore);
        }
        /// <summary>
        /// Returns the data layer's collection as is, null included, or null after a caught
        /// exception reported against senderStatico.
        /// </summary>
        private static DB.RecentLayout_Collection GetByPk(object Identificatore)
        {
            const string strFunzione = "GetByPk";
            string strNomeFunzioneChiamante = GetChiamante(NomeClasse, strFunzione);
            try
            {
                DB.RecentLayout_Collection coll = DB.RecentLayout.GetByPk(Identificatore);

                if (coll != null)
                {
                    return coll;
                }
                return null;
            }
            catch (Exception e) { ClsGestioneMessaggi.GeneraErrore(senderStatico, strNomeFunzioneChiamante, e.ToString(), ClsStrutture.enumTipoErrore.Fatale); return null; }
        }
        #endregion
        #endregion

    }

}
