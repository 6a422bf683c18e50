/*
 * Maps visibility rows, keyed by document type code and year, between an object and
 * DB.AS_VisibilitaVerificatore, with insert, update, delete and read methods that wrap the DB
 * layer. ValorizzaRecord copies only the two key fields, so Descrizione is filled only when
 * reading, through ValorizzaClasseByDB. Write methods report failure through a false return and a
 * ref or out message, and read methods return null after an exception. Delete sends 9999 when no
 * year is set.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using GestoreMessaggi;
using Utility;

using Utility;
using DB;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public class ClsAS_VisibilitaVerificatore : Cls_Base
    {
        #region Property

        #region Property private campi PK
        /// <summary>
        /// Key fields of the row; both are nullable and pass through to the DB row as they are.
        /// </summary>
        private int? _CodiceTipoDocumento;
        private int? _Anno;
        /// <summary>
        /// Set only when reading; no write method sends it to the DB layer.
        /// </summary>
        private string _Descrizione;


        public int? CodiceTipoDocumento { get => _CodiceTipoDocumento; set => _CodiceTipoDocumento = value; }
        public int? Anno { get => _Anno; set => _Anno = value; }
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }

        #endregion
        #endregion

        #region Proprietà di sola lettura
        private const string NomeClasse = "ClsAS_VisibilitaVerificatore";
        #endregion

        #region Costruttori

        public ClsAS_VisibilitaVerificatore()
        {
        }
        public ClsAS_VisibilitaVerificatore(object senderPerGestore)
            : base(senderPerGestore)
        {
        }


        #endregion

        #region Metodi Private
        
        /// <summary>
        /// Copies only CodiceTipoDocumento and Anno; Descrizione is left out, so writes never carry
        /// it.
        /// </summary>
        private DB.AS_VisibilitaVerificatore ValorizzaRecord()
        {
            return new DB.AS_VisibilitaVerificatore()
            {
                CodiceTipoDocumento = this.CodiceTipoDocumento,
                Anno = this.Anno
            };
        }
        
        /// <summary>
        /// Builds a new object from a DB row, including the description, using the parameterless
        /// constructor.
        /// </summary>
        private static ClsAS_VisibilitaVerificatore ValorizzaClasseByDB(DB.AS_VisibilitaVerificatore objDb)
        {
            return new ClsAS_VisibilitaVerificatore()
            {
                CodiceTipoDocumento = objDb.CodiceTipoDocumento,
                Anno = objDb.Anno,
                Descrizione = objDb.Descrizione
            };
        }
        #endregion

        #region Metodi Publici
        /// <summary>
        /// No key is generated here: the caller must set both key fields. A result of -1 means
        /// failure, and messages are appended to strError.
        /// </summary>
        public bool Insert(ref string strError)
        {
            string NomeFunzione = "Insert";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                DB.AS_VisibilitaVerificatore objDb = ValorizzaRecord();
                
                int result = objDb.Insert();
                if (result != -1)
                {
                    return true;
                }
                else
                {
                    strError += "Errore nel salvataggio dei dati ricevuta. ";
                    return false;
                }
            }
            catch (Exception ex)
            {
                strError += "Errore nel salvataggio dei dati della ricevuta. " + "Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Returns true whenever objDb.Update does not throw; its return value is not checked.
        /// </summary>
        public bool Update(ref string strError)
        {
            string NomeFunzione = "Update";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                //Effettuo il salvataggio
                var objDb = ValorizzaRecord();

                objDb.Update();

                return true;
            }
            catch (Exception ex)
            {
                strError += "Errore nell'aggiornamento  dei dati delle ricevute. " + "Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// A missing year is sent to the DB layer as 9999 instead of null; a set year is passed on
        /// unchanged. err is cleared at the start and replaced with the exception text on failure.
        /// </summary>
        public bool Delete(out string err)
        {
            string NomeFunzione = "Delete";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                err = "";
                DB.AS_VisibilitaVerificatore objDb = ValorizzaRecord();
                if(!objDb.Anno.HasValue)
                    objDb.Anno = 9999;
                objDb.Delete();

                return true;
            }
            catch (Exception e)
            {
                err = "Cancellazione non effettuata. Err: '" + e.ToString() + "'";
                return false;
            }
        }

        /// <summary>
        /// Looks a row up by both key values; returns null when none is found and also after an
        /// exception, which is reported through GeneraErrore.
        /// </summary>
        public static ClsAS_VisibilitaVerificatore GetByPk(int par_CodiceTipoDocumento,int par_Anno)
        {

            string NomeFunzione = "GetByPk";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, NomeFunzione);
            try
            {
                var objDb = DB.AS_VisibilitaVerificatore.GetByPk(par_CodiceTipoDocumento, par_Anno);
                if (objDb != null)
                {
                    return ValorizzaClasseByDB(objDb);
                }
                return null;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Returns an empty collection when the DB layer returns null, and null only after an
        /// exception.
        /// </summary>
        public static ClsAS_VisibilitaVerificatore_Collection GetAllCollection()
        {

            string funzione = "GetAllCollection";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, funzione);
            try
            {
                var datatable = DB.AS_VisibilitaVerificatore.GetAllCollection();
                ClsAS_VisibilitaVerificatore_Collection result = new ClsAS_VisibilitaVerificatore_Collection();
                if (datatable != null)
                {
                    foreach (DB.AS_VisibilitaVerificatore objDb in datatable)
                    {
                        result.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        /// <summary>
        /// Same mapping as GetAllCollection but over the DB query that includes descriptions; its
        /// caller label uses the name "GetAllCollection", so error reports from it show that name.
        /// </summary>
        public static ClsAS_VisibilitaVerificatore_Collection GetAllDatatableWithDesc()
        {

            string funzione = "GetAllCollection";

            string sNomeClasseInCorso = Cls_Base.GetChiamante(NomeClasse, funzione);
            try
            {
                var datatable = DB.AS_VisibilitaVerificatore.GetAllDatatableWithDesc();
                ClsAS_VisibilitaVerificatore_Collection result = new ClsAS_VisibilitaVerificatore_Collection();
                if (datatable != null)
                {
                    foreach (DB.AS_VisibilitaVerificatore objDb in datatable)
                    {
                        result.Add(ValorizzaClasseByDB(objDb));
                    }
                }

                return result;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, sNomeClasseInCorso, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }
        #endregion
    }

    /// <summary>
    /// A list of visibility rows with an extra paging total that no method here sets.
    /// </summary>
    [Serializable]
    public class ClsAS_VisibilitaVerificatore_Collection : List<ClsAS_VisibilitaVerificatore>
    {
        #region Property private

        private int _totaleRighePerPaginazione;

        #endregion

        #region Costruttori

        public ClsAS_VisibilitaVerificatore_Collection()
        {
        }

        #endregion

        #region Proprietà

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

    }
}
