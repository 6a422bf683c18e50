/*
 * Maps sheet-format records between the data layer's DB.FormatiFogli and this business object,
 * which holds a description, four nullable millimetre measurements and a TWAIN capability value.
 * Reads go through DB.FormatiFogli, and GetFormatoFogliGestitiByDB copies each record field by
 * field into a new ClsFormatoFogli. Writes go the other way: ValorizzaRecordFormatoFoglioByDB
 * builds a fresh DB record from the current properties, and Insert, Update or Delete then runs on
 * that record. Each public method catches any exception, reports it through
 * ClsGestioneMessaggi.GeneraErrore with severity Grave, and returns null or 0 instead of throwing,
 * so callers must test the returned value.
 */
using System;
using System.Collections.Generic;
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
    public class ClsFormatoFogli : GestoreFramework.Cls_Base
    {
        #region Variabili classe

        /// <summary>
        /// Passed with each method name to GetChiamante to build the caller label attached to every
        /// reported error.
        /// </summary>
        private const string NomeClasse = "ClsFormatoFogli";
        private string descrizione;
        /// <summary>
        /// These four measurements are nullable, so an unset value travels as null between this
        /// object and the DB record in both directions.
        /// </summary>
        private decimal? top_mm;
        private decimal? left_mm;
        private decimal? height_mm;
        private decimal? width_mm;
        private string valoreCapabilityTwain;

        #endregion

        #region  Costruttori
        public ClsFormatoFogli() : base() { }

        public ClsFormatoFogli(object sender) : base(sender) { }

        #endregion


        #region Proprietà

        public string Descrizione
        {
            get { return this.descrizione; }
            set { this.descrizione = value; }
        }

        public decimal? Top_mm
        {
            get { return this.top_mm; }
            set { this.top_mm = value; }
        }

        public decimal? Left_mm
        {
            get { return this.left_mm; }
            set { this.left_mm = value; }
        }

        public decimal? Height_mm
        {
            get { return this.height_mm; }
            set { this.height_mm = value; }
        }

        public decimal? Width_mm
        {
            get { return this.width_mm; }
            set { this.width_mm = value; }
        }

        public string ValoreCapabilityTwain
        {
            get { return this.valoreCapabilityTwain; }
            set { this.valoreCapabilityTwain = value; }
        }

        #endregion

        #region Public

        /// <summary>
        /// Ritorna la collezione di tutti i formati dei fogli.
        /// </summary>
        /// <returns></returns>
        public FormatiFogli_Collection GetAllCollection()
        {
            // Loads every record and converts each one in turn. If a conversion fails,
            // GetFormatoFogliGestitiByDB reports it and returns null, and that null is still
            // added, so the list can hold null entries. TotaleRighePerPaginazione is not set here
            // and stays 0.
            string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FormatiFogli_Collection collDB = DB.FormatiFogli.GetAllCollection();
                ClsFormatoFogli.FormatiFogli_Collection coll = new FormatiFogli_Collection();

                foreach (DB.FormatiFogli el in collDB)
                {
                    coll.Add(this.GetFormatoFogliGestitiByDB(el));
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
        /// Looks up one record using the description as the key. It returns null both when no
        /// record matches and after a reported failure. The result is a new instance, so this
        /// object's own properties are left unchanged.
        /// </summary>
        public ClsFormatoFogli GetByPK(object descrizione)
        {
            string NomeMetodo = "GetByPK";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FormatiFogli fogliDB = DB.FormatiFogli.GetByPk(descrizione);

                if (fogliDB != null)
                {
                    return this.GetFormatoFogliGestitiByDB(fogliDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        /// <summary>
        /// Declared with new, so it hides the base class's Insert: a call made through a
        /// Cls_Base-typed reference runs the base method, not this one. Returns whatever the built
        /// record's Insert returns, or 0 after a reported failure.
        /// </summary>
        public new int Insert()
        {
            string NomeMetodo = "Insert";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        /// <summary>
        /// Follows the same path as Insert: it rebuilds a record from the current properties and
        /// forwards to that record's Update. A return of 0 also signals a reported failure.
        /// </summary>
        public new int Update()
        {
            string NomeMetodo = "Update";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        /// <summary>
        /// Delete runs on a record rebuilt from all current properties, not only the description; 0
        /// signals a reported failure.
        /// </summary>
        public new int Delete()
        {
            string NomeMetodo = "Delete";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordFormatoFoglioByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return 0;
            }
        }

        /// <summary>
        /// Adds a paging total to the list of converted formats; no code in this class assigns it.
        /// </summary>
        [Serializable]
        public class FormatiFogli_Collection : List<ClsFormatoFogli>
        {
            private int _totaleRighePerPaginazione;

            public FormatiFogli_Collection() { }

            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
        }
        #endregion

        #region Metodi Privati
        /// <summary>
        /// Copies the six columns into a new instance created with the parameterless constructor,
        /// so the copy is not given this instance's sender. A null argument makes the first
        /// property read throw, which is reported and yields null.
        /// </summary>
        private ClsFormatoFogli GetFormatoFogliGestitiByDB(DB.FormatiFogli tipiFormatoFogliDB)
        {
            string NomeMetodo = "GetFormatoFogliGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsFormatoFogli tipiFormatoFogli = new ClsFormatoFogli();
                tipiFormatoFogli.Height_mm = tipiFormatoFogliDB.Height_mm;
                tipiFormatoFogli.Descrizione = tipiFormatoFogliDB.Descrizione;
                tipiFormatoFogli.Left_mm = tipiFormatoFogliDB.Left_mm;
                tipiFormatoFogli.Top_mm = tipiFormatoFogliDB.Top_mm;
                tipiFormatoFogli.Width_mm = tipiFormatoFogliDB.Width_mm;
                tipiFormatoFogli.ValoreCapabilityTwain = tipiFormatoFogliDB.ValoreCapabilityTwain;

                return tipiFormatoFogli;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        /// <summary>
        /// Builds a new record on each call. Insert, Update and Delete therefore never share a
        /// record, and each sends the property values current at the moment it is called.
        /// </summary>
        private DB.FormatiFogli ValorizzaRecordFormatoFoglioByDB()
        {
            string NomeMetodo = "ValorizzaRecordFormatoFoglioByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.FormatiFogli formatoFoglioDB = new DB.FormatiFogli();
                formatoFoglioDB.Descrizione = this.Descrizione;
                formatoFoglioDB.Height_mm = this.Height_mm;
                formatoFoglioDB.Left_mm = this.Left_mm;
                formatoFoglioDB.Top_mm = this.Top_mm;
                formatoFoglioDB.ValoreCapabilityTwain = this.ValoreCapabilityTwain;
                formatoFoglioDB.Width_mm = this.Width_mm;
                return formatoFoglioDB;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }


        #endregion

    }
}
