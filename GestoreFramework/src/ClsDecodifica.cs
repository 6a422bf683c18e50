/*
 * Maps code/description pairs from DB.Decodifica into ClsDecodifica objects and offers a lookup
 * from a code to its description. Reads report exceptions to ClsGestioneMessaggi with a null
 * sender. After an exception, GetByPk returns null and GetAllCollection returns null instead of a
 * list. GetDescrizione builds on GetByPk and falls back to the code itself, so display code always
 * gets some text back for a non-null code.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    public class ClsDecodifica : Cls_Base
    {
        private const string NomeClasse = "ClsDecodifica";
        string _Codice;
        string _Descrizione;


        public string Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }


        #region Costruttori

        public ClsDecodifica()
        {

        }

        public ClsDecodifica(object senderPerGestore) : base(senderPerGestore) { }

        #endregion

        #region Read

        public static ClsDecodifica GetByPk(string codice)
        {

            string NomeMetodo = "GetByPk";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null from the DB layer means the code does not exist, and is passed on as
                // null.
                DB.Decodifica cdb = DB.Decodifica.GetByPk(codice);
                if (cdb != null)
                {
                    return ValorizzaClasseByDB(cdb);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception err)
            {
                // The sender is null here, so the message carries only the caller name built
                // above.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        public static ClsDecodifica_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Decodifica_Collection cdbColl = DB.Decodifica.GetAllCollection();
                ClsDecodifica_Collection coll = new ClsDecodifica_Collection();
                // A null DB collection gives an empty list; only an exception gives null, so
                // callers must still check for null.
                if (cdbColl != null)
                {
                    foreach (DB.Decodifica cdb in cdbColl)
                    {
                        ClsDecodifica cBusiness = ValorizzaClasseByDB(cdb);
                        coll.Add(cBusiness);
                    }
                }
                return coll;
            }
            catch (Exception err)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
                return null;
            }
        }

        private DB.Decodifica ValorizzaRecord()
        {
            DB.Decodifica cdb = new DB.Decodifica()
            {

                Codice = this.Codice,
                Descrizione = this.Descrizione,

            };
            return cdb;
        }


        #endregion

        #region Recupero modello per DB

        /// <summary>
        /// Copies only Codice and Descrizione; the Cls_Base sender is left at its
        /// parameterless-constructor default.
        /// </summary>
        private static ClsDecodifica ValorizzaClasseByDB(DB.Decodifica objDb)
        {
            return new ClsDecodifica()
            {
                Codice = objDb.Codice,
                Descrizione = objDb.Descrizione,
            };
        }


        /// <summary>
        /// A missing code, or a failed lookup, returns the code unchanged; for example, "X1" with
        /// no row gives "X1". A found row with a null description returns null.
        /// </summary>
        public static string GetDescrizione(string codice)
        {
            ClsDecodifica t = GetByPk(codice);
            if (t != null)
                return t.Descrizione;
            else
                return codice;
        }

        #endregion
    }

    #region Collection
    [Serializable]
    public class ClsDecodifica_Collection : List<ClsDecodifica>
    {
        /// <summary>
        /// Independent of Count: it holds whatever total the caller assigns, so it can differ from
        /// the number of items in the list.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsDecodifica_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion
}
