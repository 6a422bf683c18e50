/*
 * Wraps DB.tabanaz records as ClsTabanaz objects that hold a ditta code and tb_azrags1. GetByPK
 * and GetAllCollection read through DB.tabanaz for a given database id, and each record passes
 * through GettabanazGestitiByDB, which copies the two fields into a new instance.
 * ValorizzaRecordTabanazByDB goes the other way and builds a DB record from the instance. Every
 * method catches exceptions, hands them to ClsGestioneMessaggi.GeneraErrore and returns null, so a
 * null result can mean either "not found" or "failed".
 */
using System;
using System.Collections.Generic;
using GestoreMessaggi;
using DB;

namespace GestoreFramework
{
    public class ClsTabanaz : Cls_Base
    {
        private const string NomeClasse = "ClsTabanaz";
        /// <summary>
        /// Sender passed to the error reporter by the static methods, which have no instance sender
        /// of their own.
        /// </summary>
        private static Object senderStatico;

        public ClsTabanaz()
        { }

        public ClsTabanaz(Object sender)
            : base(sender)
        { }

        private string codditt;
        private string tb_azrags1;

        #region Property

        public string CodDitt
        {
            get { return codditt; }
            set { codditt = value; }
        }

        public string Tb_Azrags1
        {
            get { return tb_azrags1; }
            set { tb_azrags1 = value; }
        }
        #endregion
        #region da ClsDittaAnagrafica

        /// <summary>
        /// Returns null both when no record matches codice in database iddb and when the lookup
        /// throws. Only the second case is reported through GeneraErrore.
        /// </summary>
        public static ClsTabanaz GetByPK(object codice, string iddb)
        {
            string nomeMetodo = "GetByPK";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabanaz.NomeClasse, nomeMetodo);
            try
            {
                DB.tabanaz clsditta = DB.tabanaz.GetByPk(codice, iddb);

                if (clsditta != null)
                {
                    return GettabanazGestitiByDB(clsditta);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// This is an instance method, so errors go to this object's senderPerGestore. A null DB
        /// collection yields an empty list. Null is returned only after an exception, which is
        /// reported with a fixed text naming idDb rather than the exception details.
        /// </summary>
        public tabanaz_Collection GetAllCollection(string idDb)
        {
            string nomeMetodo = "GetAllCollection";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabanaz.NomeClasse, nomeMetodo);

            try
            {
                DB.tabanaz_Collection clscollection = DB.tabanaz.GetAllCollection(idDb);
                tabanaz_Collection clsRitorno = new tabanaz_Collection();

                if (clscollection != null)
                {
                    foreach (tabanaz clsfatt in clscollection)
                    {
                        // Each DB row becomes a new ClsTabanaz. If a conversion fails, a null
                        // entry is added and the row is not skipped.
                        clsRitorno.Add(ClsTabanaz.GettabanazGestitiByDB(clsfatt));
                    }
                }

                return clsRitorno;

            }
            catch
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, "Non è stato possibile effettuare la connessione al db: " + idDb, Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// The object initializer can set the private fields directly because it runs inside the
        /// class. Only codditt and tb_azrags1 are carried over.
        /// </summary>
        private static ClsTabanaz GettabanazGestitiByDB(tabanaz tipitabanazDB)
        {
            string nomeMetodo = "GettabanazGestitiByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabanaz.NomeClasse, nomeMetodo);
            try
            {
                return new ClsTabanaz()
                {

                    tb_azrags1 = tipitabanazDB.tb_azrags1,
                    codditt = tipitabanazDB.codditt
                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        /// <summary>
        /// Builds a new DB.tabanaz record from this instance's fields. On failure the error goes to
        /// senderPerGestore and null is returned.
        /// </summary>
        private tabanaz ValorizzaRecordTabanazByDB()
        {
            string nomeMetodo = "ValorizzaRecordOperatByDB";
            string nomeEccezione = Cls_Base.GetChiamante(ClsTabanaz.NomeClasse, nomeMetodo);
            try
            {
                return new tabanaz
                {

                    tb_aznazion1 = tb_azrags1,
                    codditt = codditt

                };
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeEccezione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Eccezione);
                return null;
            }
        }

        #endregion

        /// <summary>
        /// A list of ClsTabanaz that also holds a separately stored total-row figure. The list
        /// never updates that figure itself, so it can differ from Count.
        /// </summary>
        [global::System.Serializable]
        public class tabanaz_Collection : List<ClsTabanaz>
        {
            private int _totaleRighePerPaginazione;

            public int TotaleRighePerPaginazione
            {
                get
                {
                    return _totaleRighePerPaginazione;
                }
                set
                {
                    _totaleRighePerPaginazione = value;
                }
            }
        }
    }
}
