/*
 * Maps one export-log record between the business layer and DB.LogExport, and adds insert, update,
 * delete and a filtered search. Every write first copies the properties into a new DB.LogExport
 * through ValorizzaRecordByDB, then calls that record's own Insert, Update or Delete, so the DB
 * record is rebuilt on each call rather than kept. GetAllLog runs the query in DB.LogExport and
 * turns each row into a ClsLogExport through GetDB. Depending on the method, errors are either
 * reported through ClsGestioneMessaggi or returned as text in an out parameter.
 */
using System;
using System.Collections.Generic;
using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsLogExport : Cls_Base
    {
        /// <summary>
        /// GetDB and GetAllLog are static and have no instance sender, so they pass this sender to
        /// ClsGestioneMessaggi instead.
        /// </summary>
        public static Object senderStatico;
        private const string NomeClasse = "ClsLogExport";

        private int? _ID_Log;
        private string _login;
        private DateTime? _DataEstrazione;
        private int? _NumeroFiles;
        private int? _CategoriaEstratta;

        public ClsLogExport()
            : base()
        { }

        public ClsLogExport(Object senderPerGestore)
            : base(senderPerGestore)
        { }

        public int? ID_Log
        {
            get { return _ID_Log; }
            set { _ID_Log = value; }
        }

        public string login
        {
            get { return _login; }
            set { _login = value; }
        }

        public DateTime? DataEstrazione
        {
            get { return _DataEstrazione; }
            set { _DataEstrazione = value; }
        }

        /// <summary>
        /// String view of the same backing field as DataEstrazione. Reading formats it and writing
        /// parses into it through TnetConvert, so both properties always share one value.
        /// </summary>
        public string DataEstrazione_Str
        {
            get { return TnetConvert.ToDataString(_DataEstrazione); }
            set { _DataEstrazione = TnetConvert.ToDatetimeOrNull(value); }
        }

        public int? NumeroFiles
        {
            get { return _NumeroFiles; }
            set { _NumeroFiles = value; }
        }

        public int? CategoriaEstratta
        {
            get { return _CategoriaEstratta; }
            set { _CategoriaEstratta = value; }
        }

        /// <summary>
        /// Builds a business object from a DB record field by field. On an exception it reports the
        /// error and returns null, so callers such as GetAllLog may receive null.
        /// </summary>
        public static ClsLogExport GetDB(DB.LogExport db)
        {
            string nomeMetodo = "GetDB";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new ClsLogExport
                {
                    ID_Log = db.ID_Log,
                    login = db.login,
                    DataEstrazione = db.DataEstrazione,
                    NumeroFiles = db.NumeroFiles,
                    CategoriaEstratta = db.CategoriaEstratta    
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Reverse of GetDB: creates a new DB.LogExport that holds the current property values.
        /// Insert, Update and Delete act on this copy.
        /// </summary>
        public DB.LogExport ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                return new DB.LogExport
                {
                    ID_Log = this.ID_Log,
                    login = this.login,
                    DataEstrazione = this.DataEstrazione,
                    NumeroFiles = this.NumeroFiles,
                    CategoriaEstratta = this.CategoriaEstratta     
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }

        /// <summary>
        /// Both checks return true, so Insert, Update and Delete always take their success path
        /// unless the database call throws.
        /// </summary>
        bool Valida()
        {
            return true;
        }

        bool ValidaCancellazione()
        {
            return true;
        }

        /// <summary>
        /// The ID is computed just before writing: if DB.LogExport.GetMax returns 41, ID_Log
        /// becomes 42 and stays on this object after the insert. Exceptions are not sent to
        /// ClsGestioneMessaggi; their full text goes back in err and the method returns false.
        /// </summary>
        public bool Insert(out string err)
        {
            string nomeMetodo = "Insert";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                err = "";
                if (Valida())
                {
                    ID_Log = DB.LogExport.GetMax() + 1;
                    this.ValorizzaRecordByDB().Insert();
                    return true;
                }
                else
                {
                    err = "Inserimento non possibile.";
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = "Inserimento non effettuato. Err: '" + ex.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Returns whatever the DB record's Update returns. It returns -1 when validation fails or
        /// when an exception is reported.
        /// </summary>
        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                if (Valida())
                {
                    return this.ValorizzaRecordByDB().Update();
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return -1;
            }
        }

        /// <summary>
        /// The record handed to the DB layer carries only this object's current values. Errors come
        /// back in err, as in Insert.
        /// </summary>
        public bool Delete(out string err)
        {
            string nomeMetodo = "Delete";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                err = "";
                if (ValidaCancellazione())
                {
                    this.ValorizzaRecordByDB().Delete();
                    return true;
                }
                else
                {
                    err = "Cancellazione non possibile.";
                    return false;
                }
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }
        }
        /// <summary>
        /// Hands every filter to DB.LogExport.GetAllLog unchanged, including operatoreData and
        /// operatoreNumFile. A null or empty result gives an empty collection, while an exception
        /// gives null. A row whose GetDB conversion fails is added as a null entry.
        /// </summary>
        public static ClsLogExport_Collection GetAllLog(
            string Login,
            int? idCategoria, DateTime? dt1, DateTime? dt2, string operatoreData,
            int? numFile1, int? numFile2, string operatoreNumFile)
        {
            string nomeMetodo = "GetByPK";
            string chiamante =
                GestoreFramework.Cls_Base.GetChiamante(NomeClasse, nomeMetodo);
            try
            {
                ClsLogExport_Collection ColleLogExport = new ClsLogExport_Collection();

                DB.LogExport_Collection coll = DB.LogExport.GetAllLog(Login, idCategoria, dt1, dt2, operatoreData, numFile1, numFile2, operatoreNumFile);
                if (coll != null && coll.Count > 0)
                {
                    foreach (DB.LogExport LogExp in coll)
                    {
                        ColleLogExport.Add(GetDB(LogExp));
                    }
                }

                return ColleLogExport;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante,
                    ex.ToString(), ClsStrutture.enumTipoErrore.eccezione);
                return null;
            }
        }
    }

    /// <summary>
    /// List of log objects plus a paging total. TotaleRighePerPaginazione is a plain stored value,
    /// and adding or removing items does not change it.
    /// </summary>
    [Serializable]
    public class ClsLogExport_Collection : System.Collections.Generic.List<ClsLogExport>
    {
        int _totaleRighePerPaginazione;

        public ClsLogExport_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
