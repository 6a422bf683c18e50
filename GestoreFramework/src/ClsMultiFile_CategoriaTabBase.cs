/*
 * Wraps rows of DB.MultiFile_CategoriaTabBase, which link a category code to a base-table code
 * with an ordering value, in a Cls_Base-derived object, plus a list type to hold them. GetDB and
 * ValorizzaRecordByDB copy CodiceCategoria, CodiceTabBase and ordine between the two shapes, and
 * Insert, Update and Delete build a DB record from the current properties and return the DB
 * layer's integer result. Static readers map DB records or a joined DataTable into this class,
 * while OrdineMax, SwapPosition and the GetTabelleAssocibiliMultifile methods forward to static
 * DB-layer calls. Errors in static methods are reported through ClsGestioneMessaggi.GeneraErrore
 * with the shared senderStatico, and in instance methods with senderPerGestore. Of the readers
 * here, only GetDatatableJoinTabBase fills DescrTabBase, and ValorizzaRecordByDB does not write it
 * back.
 */
using System;
using System.Collections.Generic;
using System.Data;
using DB;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsMultiFile_CategoriaTabBase : Cls_Base
    {
        /// <summary>
        /// Static and shared by every instance; the static methods pass it to GeneraErrore because
        /// they have no instance sender of their own.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Combined with each method's name by GetChiamante to label error reports from this class.
        /// </summary>
        private const string NomeClasse = "ClsMultiFile_CategoriaTabBase";
        private int _CodiceCategoria;
        private int _CodiceTabBase;
        /// <summary>
        /// Position of the base table within its category; the DB-layer OrdineMax and SwapPosition
        /// calls below work on this value.
        /// </summary>
        private int _ordine;
        /// <summary>
        /// Display-only text read from the join query's xx_descrizione column; it is not a field of
        /// the DB record.
        /// </summary>
        private string _descrTabBase;

        /// <summary>
        /// Used by the object initializers in GetDB and GetDatatableJoinTabBase.
        /// </summary>
        public ClsMultiFile_CategoriaTabBase()
        { }

        /// <summary>
        /// Hands the sender to Cls_Base so that instance methods report errors against it.
        /// </summary>
        public ClsMultiFile_CategoriaTabBase(object senderPerGestore)
            : base(senderPerGestore)
        { }

        public int CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        public int CodiceTabBase
        {
            get { return _CodiceTabBase; }
            set { _CodiceTabBase = value; }
        }
        public int ordine
        {
            get { return _ordine; }
            set { _ordine = value; }
        }
        public string DescrTabBase
        {
            get { return _descrTabBase; }
            set { _descrTabBase = value; }
        }

        /// <summary>
        /// Prende un oggetto dal collection Db e lo traforma in questo collection
        /// </summary>
        /// <param name="db">Oggetto Db</param>
        /// <returns>Oggetto Helper</returns>
        public static ClsMultiFile_CategoriaTabBase GetDB(DB.MultiFile_CategoriaTabBase db)
        {
            string NomeMetodo = "GetDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // If a DB value cannot be cast to int the exception is caught below and null is
                // returned, so GetAll can add null entries to its collection.
                return new ClsMultiFile_CategoriaTabBase
                {
                    CodiceCategoria = (int)db.CodiceCategoria,
                    CodiceTabBase = (int)db.CodiceTabBase,
                    ordine = (int)db.ordine,
                };
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Prende i valori di questo oggetto e genera un oggetto Dbo
        /// </summary>
        /// <returns>Oggetto Dbo</returns>
        public DB.MultiFile_CategoriaTabBase ValorizzaRecordByDB()
        {
            string NomeMetodo = "ValorizzaRecordByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only the three stored fields are copied; DescrTabBase is dropped.
                return new DB.MultiFile_CategoriaTabBase
                {
                    CodiceCategoria = CodiceCategoria,
                    CodiceTabBase = CodiceTabBase,
                    ordine = ordine
                };
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Valida la chiamata avanti l'insert o l'update
        /// </summary>
        /// <returns>Valida la chiamata avanti l'insert o l'update</returns>
        private bool Valida()
        {
            // Always true, so a -1 from Insert or Update comes only from a caught exception.
            return true;
        }

        //Verifica la possibilità di cancellare
        private bool ValidaCancellazione()
        {
            // Always true, so Delete reaches the DB call every time and its -1 branch is never
            // taken.
            return true;
        }

        /// <summary>
        /// Inserisce un record nel DB.
        /// Prima di eseguire la chiamata, valida l'oggetto tramite il metodo {@link #Valida()}
        /// </summary>
        /// <returns>0 se l'inserimento è andato a buon fine, -1 se la validazione dell'oggetto non è andata a buon fine,unaltroValore se l'inserimento non è andato a buon fine</returns>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!Valida()) { return -1; }
                // Returns whatever the DB Insert returns; if ValorizzaRecordByDB returned null,
                // this call throws and the catch reports it and yields -1.
                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;
            }

        }

        /// <summary>
        /// Esegue l'update in DB.
        /// Prima di eseguire la chiamata, valida l'oggetto tramite il metodo {@link #Valida()}
        /// </summary>
        /// <returns>0 se l'update è andato a buon fine, -1 se la validazione dell'oggetto non è andata a buon fine,unaltroValore se l'inserimento non è andato a buon fine</returns>
        public int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!Valida()) { return -1; }
                // The record is rebuilt from the current properties, so any change to
                // CodiceCategoria or CodiceTabBase goes into the record passed to the DB Update.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;
            }

        }

        /// <summary>
        /// Cancella su DB da una classe ambiente un record
        /// </summary> 
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (ValidaCancellazione())
                {
                    // A record with only the current property values is built just to carry the
                    // data for the DB Delete.
                    return ValorizzaRecordByDB().Delete();
                }
                else
                {
                    return -1;
                }

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return -1;

            }
        }

        /// <summary>
        /// Torna un Oggetto, prendendolo da DB.
        /// </summary>
        /// <param name="CodiceCategoria">CodiceCategoria.</param>
        /// <param name="CodiceTabBase">CodiceTabBase.</param>
        /// <returns>Oggetto</returns>
        public static ClsMultiFile_CategoriaTabBase GetByPk(string CodiceCategoria, string CodiceTabBase)
        {
            // The keys are passed through as strings; null is returned both when no row matches
            // and when an error occurs, so callers cannot tell the two apart.
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                DB.MultiFile_CategoriaTabBase o;
                o = DB.MultiFile_CategoriaTabBase.GetByPk(CodiceCategoria, CodiceTabBase);
                if (o != null)
                {
                    return GetDB(o);
                }
                else
                {
                    return null;
                }

            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Torna un Oggetto collection, prendendolo da DB.
        /// </summary>
        /// <returns>Oggetto collection</returns>
        public static ClsMultiFile_CategoriaTabBase_Collection GetAll()
        {
            string NomeMetodo = "GetAll";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // Created before the try so that an empty collection, never null, is returned on
            // error.
            ClsMultiFile_CategoriaTabBase_Collection Helper = new ClsMultiFile_CategoriaTabBase_Collection();
            try
            {
                // A null list gives an empty collection; after an exception, any items added
                // before it remain in the returned collection.
                DB.MultiFile_CategoriaTabBase_Collection DBList = DB.MultiFile_CategoriaTabBase.GetAllCollection();
                if (DBList != null)
                {
                    foreach (DB.MultiFile_CategoriaTabBase o in DBList)
                    {
                        Helper.Add(GetDB(o));
                    }
                }
                return Helper;
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return Helper;
            }
        }

        /// <summary>
        /// Builds items straight from a DataTable; each column holding DBNull leaves that property
        /// at its default, e.g. a row with ordine NULL yields ordine 0 and a NULL xx_descrizione
        /// leaves DescrTabBase null.
        /// </summary>
        public static ClsMultiFile_CategoriaTabBase_Collection GetDatatableJoinTabBase(int par_CodiceCategoria)
        {
            string NomeMetodo = "GetDatatableJoinTabBase";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // Created before the try so that a partially filled list, not null, comes back if a
            // row fails to convert.
            ClsMultiFile_CategoriaTabBase_Collection lst = new ClsMultiFile_CategoriaTabBase_Collection();
            try
            {
                DataTable dt = DB.MultiFile_CategoriaTabBase.GetDatatableJoinTabBase(par_CodiceCategoria);
                if (dt != null)
                {
                    foreach (DataRow row in dt.Rows)
                    {
                        ClsMultiFile_CategoriaTabBase tab = new ClsMultiFile_CategoriaTabBase();
                        // Indexing a column name absent from the table throws, which ends the loop
                        // and returns the rows read so far.
                        if (row["CodiceCategoria"] != DBNull.Value) { tab.CodiceCategoria = Convert.ToInt32(row["CodiceCategoria"]); }
                        if (row["CodiceTabBase"] != DBNull.Value) { tab.CodiceTabBase = Convert.ToInt32(row["CodiceTabBase"]); }
                        if (row["ordine"] != DBNull.Value) { tab.ordine = Convert.ToInt32(row["ordine"]); }

                        // Text from the joined base table, kept only in DescrTabBase.
                        if (row["xx_descrizione"] != DBNull.Value) { tab.DescrTabBase = Convert.ToString(row["xx_descrizione"]); }
                        lst.Add(tab);
                    }
                }
                return lst;
            }
            catch (Exception Err)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return lst;
            }
        }

        /// <summary>
        /// The DB result is cast to List&lt;object&gt; before being handed to
        /// clsTabelle.GetTabelleByCodici; a result of another type throws InvalidCastException,
        /// which is caught and returns null.
        /// </summary>
        public static clsTabelle_Collection GetTabelleAssocibiliMultifile(int par_codCategoria)
        {
            string NomeMetodo = "GetTabelleAssocibiliMultifile";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return clsTabelle.GetTabelleByCodici((List<object>)DB.MultiFile_CategoriaTabBase.GetTabelleAssociateByCodCategoria(par_codCategoria));
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Same body and same NomeMetodo text as GetTabelleAssocibiliMultifile, so error reports
        /// from the two are labelled the same.
        /// </summary>
        public static clsTabelle_Collection GetTabelleAssocibiliMultifile2(int par_codCategoria)
        {
            string NomeMetodo = "GetTabelleAssocibiliMultifile";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return clsTabelle.GetTabelleByCodici((List<object>)DB.MultiFile_CategoriaTabBase.GetTabelleAssociateByCodCategoria(par_codCategoria));
            }
            catch (Exception Err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, Err.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Forwards with no try/catch, so DB exceptions reach the caller instead of being reported
        /// and swallowed as in the other readers.
        /// </summary>
        public static int OrdineMax(int par_CodiceCategoria)
        {
            return DB.MultiFile_CategoriaTabBase.OrdineMax(par_CodiceCategoria);
        }

        /// <summary>
        /// bMoveUp selects the direction of the move within the category; like OrdineMax,
        /// exceptions propagate to the caller.
        /// </summary>
        public static Boolean SwapPosition(int par_CodiceCategoria, int par_TabBase, Boolean bMoveUp)
        {
            return DB.MultiFile_CategoriaTabBase.SwapPosition(par_CodiceCategoria, par_TabBase, bMoveUp);
        }
    }

    /// <summary>
    /// Classe Collection di Helper ClsMultiFile_CategoriaTabBase
    /// </summary>
    [Serializable]
    public class ClsMultiFile_CategoriaTabBase_Collection : List<ClsMultiFile_CategoriaTabBase>
    {
        /// <summary>
        /// Not set by any method in this file, so collections returned by the readers here keep the
        /// default 0.
        /// </summary>
        private int _totaleRighePerPaginazione;

        /// <summary>
        /// Collection di ClsMultiFile_CategoriaTabBase ClsMultiFile_CategoriaTabBase_Collection.
        /// </summary>
        public ClsMultiFile_CategoriaTabBase_Collection()
        {
            // inizializza la collection
        }

        /// <summary>
        /// Totale righe presenti su DB, senza paginazione.
        /// </summary>
        /// <value> Totale righe presenti su DB senza paginazione ClsMultiFile_CategoriaTabBase_Collection.</value>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
