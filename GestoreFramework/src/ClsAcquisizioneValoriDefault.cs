/*
 * Loads, saves and deletes one profile's default acquisition settings by copying the properties
 * inherited from ClsAcquisizioneValori to and from a DB.Acquisizione_ValoriDefault record, keyed
 * by profile code and user. GetByPK turns a found record into a new object through
 * GetGestioneByDB, while Insert, Update and Delete each build a fresh record with
 * ValorizzaRecordByDB and call the matching DB method. The IsNew flag decides whether Update
 * inserts or updates: the constructors set it true, loading sets it false, and a successful insert
 * clears it. Every public method catches exceptions, reports them as blocking errors through
 * ClsGestioneMessaggi, and returns null or 0.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using Utility;
using GestoreMessaggi;
namespace GestoreFramework
{
    public class ClsAcquisizioneValoriDefault : ClsAcquisizioneValori
    {
        #region Variabili locali

        const string NomeClasse = "ClsAcquisizioneValoriDefault";

        #endregion

        #region Costruttori

        /// <summary>
        /// A new object counts as not yet stored, so its first Update inserts it instead of
        /// updating.
        /// </summary>
        public ClsAcquisizioneValoriDefault()
        {
            IsNew = true;
        }

        public ClsAcquisizioneValoriDefault(object senderPerGestore): base (senderPerGestore) 
        {
            IsNew = true;
        }

        #endregion

        #region Classi ereditate

        /// <summary>
        /// The list's Count is the items on hand; TotaleRighePerPaginazione is stored apart and
        /// nothing in this class sets it from the items.
        /// </summary>
        [Serializable]
        public class ClsAcquisizioneValoriDefault_Collection : List<ClsAcquisizioneValoriDefault>
        {
            private int _totaleRighePerPaginazione = 0;

            public int TotaleRighePerPaginazione
            {
                set { _totaleRighePerPaginazione = value; }
                get { return _totaleRighePerPaginazione; }
            }
        }

        #endregion

        #region Metodi pubblici

        /// <summary>
        /// An instance method that returns a different object: a record found for the profile code
        /// and user is copied into a new instance. A missing record gives null, and so does an
        /// exception, which is also reported as blocking.
        /// </summary>
        public ClsAcquisizioneValoriDefault GetByPK(object parcodiceProfilo, object utente)
        {
            string nomeMetodo = "GetByPK";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Acquisizione_ValoriDefault tipoDB = DB.Acquisizione_ValoriDefault.GetByPk(parcodiceProfilo, utente);
                if (tipoDB != null)
                {
                    return GetGestioneByDB(tipoDB);
                }
                else
                {

                    return null;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        public int Insert()
        {
            string nomeMetodo = "Insert";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                // A positive result is taken as success and marks the object as stored, so a later
                // Update updates instead of inserting again; 0 or less leaves IsNew true. If
                // ValorizzaRecordByDB returned null, the call throws here and the catch below
                // returns 0.
                int esito = ValorizzaRecordByDB().Insert();
                if (esito > 0) IsNew = false;
                return esito;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        public int Update()
        {
            string nomeMetodo = "Update";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Acquisizione_ValoriDefault data = ValorizzaRecordByDB();
                // For example, a new object saved with Update is inserted; if that returns 1, a
                // second Update goes to data.Update.
                if (IsNew)
                {
                    int esito = data.Insert();
                    if (esito > 0) IsNew = false;
                    return esito;
                }
                return data.Update();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        public int Delete()
        {
            string nomeMetodo = "Delete";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                // IsNew is left unchanged; the record is built from the current properties,
                // including CodiceProfilo and Utente.
                return ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return 0;
            }
        }

        #endregion

        #region Metodi Privati

        /// <summary>
        /// Copies every field of the record and sets IsNew false because the data came from the
        /// database. The result is made with the parameterless constructor, not the one that takes
        /// senderPerGestore.
        /// </summary>
        private ClsAcquisizioneValoriDefault GetGestioneByDB(DB.Acquisizione_ValoriDefault tipiDB)
        {
            string nomeMetodo = "GetGestioneByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);


            ClsAcquisizioneValoriDefault gestione = new ClsAcquisizioneValoriDefault()
            {
                TipoAcquisizione = tipiDB.TipoAcquisizione,
                Alimentazione = tipiDB.Alimentazione,
                TipoImmagine = tipiDB.TipoImmagine,
                Luminosita = tipiDB.Luminosita,
                Contrasto = tipiDB.Contrasto,
                Risoluzione = tipiDB.Risoluzione,
                FormatoPagina = tipiDB.FormatoPagina,
                Deskew = tipiDB.Deskew,
                Duplex = tipiDB.Duplex,
                EliminaPagineBianche = tipiDB.EliminaPagineBianche,
                CodiceProfilo = tipiDB.CodiceProfilo,
                Utente = tipiDB.Utente,
                IsNew = false
            };
            return gestione;
        }

        /// <summary>
        /// Reads the same twelve properties that GetGestioneByDB fills, so a load followed by a
        /// save writes back the same set of fields. On an exception it reports the error and
        /// returns null.
        /// </summary>
        private DB.Acquisizione_ValoriDefault ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string chiamante = Cls_Base.GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                DB.Acquisizione_ValoriDefault record = new DB.Acquisizione_ValoriDefault
                {
                    TipoAcquisizione = TipoAcquisizione,
                    Alimentazione = Alimentazione,
                    TipoImmagine = TipoImmagine,
                    Luminosita = Luminosita,
                    Contrasto = Contrasto,
                    Risoluzione = Risoluzione,
                    FormatoPagina = FormatoPagina,
                    Deskew = Deskew,
                    Duplex = Duplex,
                    EliminaPagineBianche = EliminaPagineBianche,
                    CodiceProfilo = CodiceProfilo,
                    Utente = Utente
                };
                return record;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
                return null;
            }
        }

        #endregion
    }
}
