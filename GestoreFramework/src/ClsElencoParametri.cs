/*
 * Maps between the business object for a parameter definition (an integer id plus a description)
 * and its DB.ElencoParametri record, and offers insert, update, delete and lookups. Writes copy
 * the properties into a fresh record through ValorizzaRecordByDB and call that record's own
 * Insert, Update or Delete. Static reads go the other way and turn each fetched record into a new
 * object through GetDB. Each method catches its exceptions, reports them through GestoreMessaggi
 * as blocking errors and returns a sentinel instead of throwing: -1, null, or the list built so
 * far.
 */
using System;
using System.Collections.Generic;
using static Utility.ClsStrutture;

namespace GestoreFramework
{
    public class ClsElencoParametri : Cls_Base
    {
        /// <summary>
        /// Shared by all instances and used as the sender for errors raised by the static methods,
        /// which have no instance sender of their own; it stays null until some code assigns it.
        /// </summary>
        public static object senderStatico;
        /// <summary>
        /// Passed with each method's name to GetChiamante to build the caller description attached
        /// to error reports.
        /// </summary>
        const string NomeClasse = "ClsElencoParametri";

        #region membri privati
        private int _IdParametro;
        private string _DescrizioneParametro;
        #endregion

        #region Costruttore
        public ClsElencoParametri()
        {
        }
        public ClsElencoParametri(object senderPerGestore)
            : base(senderPerGestore)
        {
            
        }
        #endregion

        #region Proprietà Pubbliche
        public int IdParametro
        {
            get { return _IdParametro; }
            set { _IdParametro = value; }
        }
        public string DescrizioneParametro
        {
            get { return _DescrizioneParametro; }
            set { _DescrizioneParametro = value; }
        }
        #endregion

        #region metodi privati
        /// <summary>
        /// Copies one record into a new object. Reading IdParametro.Value throws if the record's id
        /// is null, and that exception is reported and becomes a null result.
        /// </summary>
        public static ClsElencoParametri GetDB(DB.ElencoParametri db)
        {
            const string NomeFunzione = "GetDB";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                ClsElencoParametri cls = new ClsElencoParametri();
                cls.IdParametro = db.IdParametro.Value;
                cls.DescrizioneParametro = db.DescrizioneParametro;
                return cls;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        /// <summary>
        /// Builds a new record from the current property values, so each write works on a fresh
        /// copy and the object is never tied to a record.
        /// </summary>
        public DB.ElencoParametri ValorizzaRecordByDB()
        {
            const string NomeFunzione = "ValorizzaRecordByDB";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {

                DB.ElencoParametri rec = new DB.ElencoParametri();
                rec.IdParametro = IdParametro;
                rec.DescrizioneParametro = DescrizioneParametro;

                return rec;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        private bool Valida()
        {
            return true;
        }

        private bool ValidaCancellazione()
        {
            return true;
        }

        #endregion

        #region metodi pubblici

        /// <summary>
        /// Insert
        /// </summary>
        public int Insert()
        {
            // Returns the record's Insert result, or -1 when validation refuses or an exception is
            // caught.
            const string NomeFunzione = "Insert";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                if (!Valida())
                    return -1;

                return ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// Update
        /// </summary>
        public int Update()
        {
            const string NomeFunzione = "Update";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {

                if (!Valida())
                    return -1;

                // Same path as Insert: validate, build a fresh record, then delegate to the
                // record's Update.
                return ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return -1;
            }
        }

        /// <summary>
        /// Delete
        /// </summary>
        public int Delete()
        {
            const string NomeFunzione = "Delete";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                // Deletion uses ValidaCancellazione rather than Valida, so the field rules for
                // writes do not apply here.
                if (!ValidaCancellazione())
                    return -1;

                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return -1;
            }
        }

        public static ClsElencoParametri GetByPk(object Codice)
        {
            const string NomeFunzione = "GetByPK";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            try
            {
                // The key is passed through untyped. A missing row gives null with no error
                // report, while a failure in the lookup or in GetDB is reported and also gives
                // null.
                DB.ElencoParametri rec = DB.ElencoParametri.GetByPk(Codice);
                if (rec != null)
                {
                    return GetDB(rec);
                }
                else
                    return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return null;
            }
        }

        public static ClsElencoParametri_Collection GetAll()
        {
            const string NomeFunzione = "GetAll";
            string DescrizioneChiamate = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, NomeFunzione);

            // Created before the try so the catch can return it: an error midway yields the
            // objects converted so far, not null.
            ClsElencoParametri_Collection Lista = new ClsElencoParametri_Collection();
            try
            {
                // Rows come back ordered by the DescrizioneParametro column, so the list is sorted
                // by description.
                DB.ElencoParametri_Collection ListaDb = DB.ElencoParametri.GetAllCollection_Ord("DescrizioneParametro");
                if (ListaDb != null)
                {
                    foreach (DB.ElencoParametri db in ListaDb)
                    {
                        Lista.Add(ClsElencoParametri.GetDB(db));
                    }
                }

                return Lista;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, DescrizioneChiamate, ex.ToString(), enumTipoErrore.Bloccante);
                return Lista;
            }
        }


        #endregion
    }

    [Serializable()]
    public class ClsElencoParametri_Collection : System.Collections.Generic.List<ClsElencoParametri>
    {
        #region variabili membro

        /// <summary>
        /// None of the loaders in this file set this value, so it stays 0 unless a caller assigns
        /// it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        #endregion

        #region costruttore

        public ClsElencoParametri_Collection() { }

        #endregion

        #region accessori di tipo Set/Get

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
}
