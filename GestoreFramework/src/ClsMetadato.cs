/*
 * Exposes metadata definitions (name, description, type and optional length) stored through
 * DB.Metadato, copying each record into a ClsMetadato and back. Reads use GetAllCollection, sorted
 * by description, or the static GetByPK keyed by name; both convert through the static
 * GetMetadatoGestitiByDB. Writes build a fresh DB record from the current properties in
 * ValorizzaRecordMetadatoByDB before Insert, Update or Delete runs. GetLengthPerson and
 * IsUtilizzato answer lookups through the data layer and ClsTabellaBase. Failures are caught,
 * reported with severity Grave and turned into null, 0 or false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using Utility;
using DB;

namespace GestoreFramework
{
    public class ClsMetadato : GestoreFramework.Cls_Base
    {
        #region Variabili classe

        private const string NomeClasse = "ClsMetadato";
        /// <summary>
        /// Static members have no instance sender, so GetByPK and GetMetadatoGestitiByDB report
        /// errors with this shared value instead of senderPerGestore.
        /// </summary>
        private static object senderStatico;
        private string nome;
        private string descrizione;
        private string tipo;
        /// <summary>
        /// Nullable, so a metadato with no length travels as null between the record and the
        /// object.
        /// </summary>
        private int? lunghezza;

        #endregion

        #region  Costruttori
        public ClsMetadato() : base() { }

        public ClsMetadato(object sender) : base(sender) { }

        #endregion


        #region Proprietà

        public string Nome
        {
            get { return this.nome; }
            set { this.nome = value; }
        }

        public string Descrizione
        {
            get { return this.descrizione; }
            set { this.descrizione = value; }
        }

        public string Tipo
        {
            get { return this.tipo; }
            set { this.tipo = value; }
        }

        public int? Lunghezza
        {
            get { return this.lunghezza; }
            set { this.lunghezza = value; }
        }
        #endregion

        #region Public

        /// <summary>
        /// Ritorna la collezione di tutti i metadati ordinati per descrizione.
        /// </summary>
        /// <returns></returns>
        public Metadato_Collection GetAllCollection()
        {
            // Asks the data layer for all records ordered by the Descrizione column. That order is
            // kept because each converted item is appended in turn. A record whose conversion
            // fails becomes a null entry.
            string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Metadato_Collection collDB = DB.Metadato.GetAllCollection_Ord("Descrizione");
                ClsMetadato.Metadato_Collection coll = new Metadato_Collection();

                foreach (DB.Metadato el in collDB)
                {
                    coll.Add(ClsMetadato.GetMetadatoGestitiByDB(el));
                }

                return coll;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        /// <summary>
        /// Static, so it can be called without an instance; the key is the name. It returns null
        /// both when no record exists and after a reported failure.
        /// </summary>
        public static ClsMetadato GetByPK(object nome)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Metadato metadatoDB = DB.Metadato.GetByPk(nome);

                if (metadatoDB != null)
                {
                    return ClsMetadato.GetMetadatoGestitiByDB(metadatoDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsMetadato.senderStatico, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        /// <summary>
        /// Hides the base Insert with new, so only calls made on a ClsMetadato-typed reference
        /// reach it. It returns the record's result, or 0 after a failure.
        /// </summary>
        public new int Insert()
        {
            string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordMetadatoByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        /// <summary>
        /// Update and Delete follow the same path as Insert: each sends every current property in a
        /// freshly built record and returns 0 on failure.
        /// </summary>
        public new int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordMetadatoByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        public new int Delete()
        {
            string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordMetadatoByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        [Serializable]
        public class Metadato_Collection : List<ClsMetadato>
        {
            private int _totaleRighePerPaginazione;

            public Metadato_Collection() { }

            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
        }
        #endregion

        #region Metodi Privati
        /// <summary>
        /// Static so that the static GetByPK can use it; each copy is created with the
        /// parameterless constructor. Errors here are reported through senderStatico, even when the
        /// caller is the instance method GetAllCollection.
        /// </summary>
        private static ClsMetadato GetMetadatoGestitiByDB(DB.Metadato tipiMetadatoDB)
        {
            string NomeMetodo = "GetMetadatoGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsMetadato tipiMetadato = new ClsMetadato();
                tipiMetadato.Nome = tipiMetadatoDB.Nome;
                tipiMetadato.Descrizione = tipiMetadatoDB.Descrizione;
                tipiMetadato.Tipo = tipiMetadatoDB.Tipo;
                tipiMetadato.Lunghezza = tipiMetadatoDB.Lunghezza;

                return tipiMetadato;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsMetadato.senderStatico, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        /// <summary>
        /// Builds a new DB.Metadato from the four properties on every call, so each write sends the
        /// values current at that moment.
        /// </summary>
        private DB.Metadato ValorizzaRecordMetadatoByDB()
        {
            string NomeMetodo = "ValorizzaRecordMetadatoByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.Metadato metadatoDB = new DB.Metadato();
                metadatoDB.Descrizione = this.Descrizione;
                metadatoDB.Tipo = this.Tipo;
                metadatoDB.Nome = this.Nome;
                metadatoDB.Lunghezza = this.Lunghezza;
                return metadatoDB;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        #endregion

        #region Metodi PUBBLICI

        /// <summary>
        /// Ritorna la lunghezza massima del campo passato come parametro per il Metadato.
        /// </summary>
        /// <param name="campo">Campo per cui ricercare la lunghezza</param>
        /// <returns></returns>
        public int GetLengthPerson(string campo)
        {
            // Hands the whole lookup to DB.Metadato.GetLengthPerson. It returns 0 after a failure,
            // so a caller cannot tell a failure from a length the data layer reports as 0.
            string NomeMetodo = "GetLengthPerson";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return DB.Metadato.GetLengthPerson(campo);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        /// <summary>
        /// Only the argument's Nome is used, not this instance's. The metadato counts as in use
        /// when ClsTabellaBase.GetCollectionMetadato returns at least one element. A null argument
        /// or a failing lookup is reported and gives false, the same answer as an unused metadato.
        /// </summary>
        public bool IsUtilizzato(ClsMetadato metadato)
        {
            string NomeMetodo = "IsUtilizzato";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (ClsTabellaBase.GetCollectionMetadato(metadato.Nome).Count() > 0)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return false;
            }
        }
        #endregion
    }
}
