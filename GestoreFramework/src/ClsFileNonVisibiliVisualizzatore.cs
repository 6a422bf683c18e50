/*
 * Maps rows of DB.FileNonVisibiliVisualizzatore, each with an ID, a description and an extension,
 * onto a plain object and back. Insert, Update and Delete copy the object's three properties into
 * a fresh DB record through ValorizzaRecord, then call that record's matching method. They report
 * failure through a string argument instead of throwing. The static lookups go the other way,
 * turning each DB record into a new instance through ValorizzaClasseByDB, and return null both on
 * a miss and on an exception, which they pass to ClsGestioneMessaggi.
 */
using System;
using Utility;

using System.Data.SqlClient;
using GestoreMessaggi;

/// <summary>
/// Il campo sender è stato aggiunto per mantenere la funzionalità di passare
/// l'evento di errore della descendente al chiamante.
/// Va popolato in corrispondenza dei costruttori della class,
/// ma purtroppo non può essere generalizzato, perchè i costruttori
/// con sender hanno codici differenti.
/// </summary>


namespace GestoreFramework
{
    public class ClsFileNonVisibiliVisualizzatore : Cls_Base
    {
        private int? _ID_FileNonVisibiliVisualizzatore;
        private string _Descrizione;
        private string _Estensione;
        private const string NomeClasse = "ClsFileNonVisibiliVisualizzatore";

        public int? ID_FileNonVisibiliVisualizzatore { get => _ID_FileNonVisibiliVisualizzatore; set => _ID_FileNonVisibiliVisualizzatore = value; }
        public string Descrizione { get => _Descrizione; set => _Descrizione = value; }
        public string Estensione { get => _Estensione; set => _Estensione = value; }

        public ClsFileNonVisibiliVisualizzatore() { }

        public ClsFileNonVisibiliVisualizzatore(object senderPerGestore)
            : base(senderPerGestore)
        { }

        /// <summary>
        /// Builds a new DB record on every call, so changes made to the returned record never flow
        /// back into this object.
        /// </summary>
        private DB.FileNonVisibiliVisualizzatore ValorizzaRecord()
        {
            return new DB.FileNonVisibiliVisualizzatore()
            {
                ID_FileNonVisibiliVisualizzatore = this.ID_FileNonVisibiliVisualizzatore,
                Descrizione = this.Descrizione,
                Estensione = this.Estensione
            };
        }

        /// <summary>
        /// Uses the parameterless constructor, so objects returned by the lookups are created
        /// without a sender argument.
        /// </summary>
        private static ClsFileNonVisibiliVisualizzatore ValorizzaClasseByDB(DB.FileNonVisibiliVisualizzatore objDb)
        {
            return new ClsFileNonVisibiliVisualizzatore()
            {
                ID_FileNonVisibiliVisualizzatore = objDb.ID_FileNonVisibiliVisualizzatore,
                Descrizione = objDb.Descrizione,
                Estensione = objDb.Estensione
            };
        }

        /// <summary>
        /// Returns true only when the DB layer's Insert gives back something other than -1, and the
        /// returned id is not copied into ID_FileNonVisibiliVisualizzatore. Both failure paths
        /// append to strError rather than replace it, so one string can gather messages from
        /// several calls.
        /// </summary>
        public bool Insert(ref string strError)
        {
            string MetodoChiamante = "Insert";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                DB.FileNonVisibiliVisualizzatore objDB = this.ValorizzaRecord();
                int id_ritorno = objDB.Insert();
                // Only -1 counts as failure here; any other value, including 0, is success.
                if (id_ritorno != -1)
                return true;
            strError = strError + "Errore nel salvataggio dei dati . ";
            return false;

            }
            catch (System.Exception ex)
            {
                strError = strError + "Errore nel salvataggio dei dati . Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Success only means that objDB.Update did not throw, since there is no return value to
        /// check, unlike Insert.
        /// </summary>
        public bool Update(ref string strError)
        {
            string MetodoChiamante = "Update";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);

            try
            {
                DB.FileNonVisibiliVisualizzatore objDB = this.ValorizzaRecord();

                objDB.Update();
                return true;
            }
            catch (System.Exception ex)
            {
                strError = strError + "Errore nell'aggiornamento  dei dati. Err: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// err is always assigned: it is empty on success, and on failure it holds the exception's
        /// full ToString text rather than just its Message.
        /// </summary>
        public bool Delete(bool bDeleteFile, out string err)
        {
            string MetodoChiamante = "Delete";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);

            try
            {
                err = "";
                DB.FileNonVisibiliVisualizzatore d = this.ValorizzaRecord();
                d.Delete();
                return true;
            }
            catch (Exception ex)
            {
                err = "Cancellazione non effettuata. Err: '" + ex.ToString() + "'";
                return false;
            }

        }

        /// <summary>
        /// Returns null both when no record has that key and when the lookup throws, so the result
        /// alone cannot tell the two apart; the exception reaches ClsGestioneMessaggi with a null
        /// sender.
        /// </summary>
        public static ClsFileNonVisibiliVisualizzatore GetByPk(int id)
        {
            string MetodoChiamante = "GetByPk";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                DB.FileNonVisibiliVisualizzatore objDB = DB.FileNonVisibiliVisualizzatore.GetByPk(id);
                if (objDB != null)
                    return ValorizzaClasseByDB(objDB);
                else
                    return null;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strPath, ex.ToString());
                return null;
            }
        }

        public static ClsFileNonVisibiliVisualizzatore_Collection GetAllCollection()
        {
            string MetodoChiamante = "GetAllCollection";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                // A null collection from the DB layer is treated as no rows, so the result is an
                // empty collection; null comes back only after an exception, which separates
                // "nothing stored" from "lookup failed".
                DB.FileNonVisibiliVisualizzatore_Collection objCollDB = DB.FileNonVisibiliVisualizzatore.GetAllCollection();
                ClsFileNonVisibiliVisualizzatore_Collection collMisure = new ClsFileNonVisibiliVisualizzatore_Collection();
                if (objCollDB != null)
                {
                    foreach (DB.FileNonVisibiliVisualizzatore objDB in objCollDB)
                    {
                        collMisure.Add(ValorizzaClasseByDB(objDB));
                    }
                }
                return collMisure;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strPath, ex.ToString());
                return null;
            }
        }

        /// <summary>
        /// Same null-on-miss and null-on-error contract as GetByPk, keyed on the string passed
        /// straight to GetByEsten.
        /// </summary>
        public static ClsFileNonVisibiliVisualizzatore GetByExt(string ext)
        {
            string MetodoChiamante = "GetByExt";
            string strPath = Cls_Base.GetChiamante(NomeClasse, MetodoChiamante);
            try
            {
                DB.FileNonVisibiliVisualizzatore objDB = DB.FileNonVisibiliVisualizzatore.GetByEsten(ext);
                if (objDB != null)
                    return ValorizzaClasseByDB(objDB);
                else
                    return null;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(null, strPath, ex.ToString());
                return null;
            }
        }

    }
}
