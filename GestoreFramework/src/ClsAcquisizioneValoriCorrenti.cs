using System;
using System.Collections.Generic;
using Utility;
using BusinessObjectsDB = DB;

namespace GestoreFramework
{
    public class ClsAcquisizioneValoriCorrenti : ClsAcquisizioneValori
    {

        //Definizione nome classe, usata per la gestione degli errori
        //In questo modo non serve hardcodare il nome della classe negli output di errore da mandare a gestioneMessaggi
        private const string NomeClasse = "ClsAcquisizioneValoriCorrenti";

        #region Costructor
		/*--------------------------------------------------------------------------------------------
							 Costructor ClsAcquisizioneValoriCorrenti
        --------------------------------------------------------------------------------------------*/
		
        public ClsAcquisizioneValoriCorrenti()
        {
            IsNew = true;
        }

        /// <summary>
		/// Imposta il chiamante, la classe che ChiamaFunzioni accedendo alla gestione degli errori.
        /// In alcuni casi(se il sender non è mnai stato impostato) numele classi chiamante è quello 
        /// di <classname> dato da MethodBase.GetCurrentMethod().ReflectedType.Name 
		/// </summary>
		/// <param name="senderPerGestore">is the base object referring to the class calling the function inside ChiamaFunzioni</param>
		public ClsAcquisizioneValoriCorrenti(object senderPerGestore)
            : base(senderPerGestore)
        {
            IsNew = true;
        }

        #endregion

        [Serializable()]
        public class ClsAcquisizioneValoriCorrenti_Collection : List<ClsAcquisizioneValoriCorrenti>
        {
            #region Fields
            private int _totaleRighePerPaginazione;
            #endregion Fields

            #region Properties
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

            #endregion Properties
        }


        /// <summary>
        /// Ritorna alla funzione chiamante la collezione come ClsAcquisizioneValoriCorrenti_Collection
        /// </summary>
        /// <returns></returns>
        public ClsAcquisizioneValoriCorrenti_Collection GetAllCollection()
        {
            string nomeMetodo = "GetAllCollection";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti_Collection tipiDB = BusinessObjectsDB.Acquisizione_ValoriCorrenti.GetAllCollection();

                ClsAcquisizioneValoriCorrenti_Collection tipiBF = new ClsAcquisizioneValoriCorrenti_Collection();

                foreach (BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB in tipiDB)
                {
                    tipiBF.Add(GetGestioneByDB(tipoDB));
                }
                return tipiBF;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }


        /// <summary>
        /// Ritorna un record di tipo ClsAcquisizioneValoriCorrenti se trova il record nel db, null se non lo trova
        /// </summary>
        /// <param name="parcodiceProfilo"></param>
        /// <param name="utente"></param>
        /// <returns></returns>
        public ClsAcquisizioneValoriCorrenti GetByPK(object parcodiceProfilo, object utente)
        {
            string nomeMetodo = "GetByPK";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = BusinessObjectsDB.Acquisizione_ValoriCorrenti.GetByPk(parcodiceProfilo, utente);

                if (tipoDB != null)
                {
                    return GetGestioneByDB(tipoDB);
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }


        /// <summary>
        /// Ritorna 1 se lo inserisce nel db, 0 se non lo inserisce
        /// </summary>
        /// <returns></returns>
        public int Insert()
        {
            string nomeMetodo = "Insert";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = ValorizzaRecordByDB();

                return tipoDB.Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }


        /// <summary>
        /// Ritorna 1 se lo aggiorna nel db, 0 se non lo aggiorna
        /// </summary>
        /// <returns></returns>
        public int Update()
        {
            string nomeMetodo = "Update";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = ValorizzaRecordByDB();
                if (IsNew)
                    return tipoDB.Insert();
                else
                    return tipoDB.Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }


        /// <summary>
        /// Ritorna 1 se lo cancella dal db, 0 se non lo cancella
        /// </summary>
        /// <returns></returns>
        public int Delete()
        {
            string nomeMetodo = "Delete";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = ValorizzaRecordByDB();

                return tipoDB.Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }


        /// <summary>
        /// Ritorna 1 se lo cancella dal db, 0 se non lo cancella
        /// </summary>
        /// <returns></returns>
        public int DeleteByUtente()
        {
            string nomeMetodo = "DeleteByUtente";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = ValorizzaRecordByDB();

                return tipoDB.DeleteByUtente();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return 0;
            }
        }


        /// <summary>
        /// Serve a passare dal DB (database) alla gestione (BF)
        /// </summary>
        /// <param name="tipiDB"></param>
        /// <returns></returns>
        private ClsAcquisizioneValoriCorrenti GetGestioneByDB(BusinessObjectsDB.Acquisizione_ValoriCorrenti tipiDB)
        {
            string nomeMetodo = "GetGestioneByDB";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            ClsAcquisizioneValoriCorrenti tipo = new ClsAcquisizioneValoriCorrenti()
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
            return tipo;
        }


        /// <summary>
        /// Serve a passare dalla gestione al DB (database)
        /// </summary>
        /// <returns></returns>
        private BusinessObjectsDB.Acquisizione_ValoriCorrenti ValorizzaRecordByDB()
        {
            string nomeMetodo = "ValorizzaRecordByDB";
            string nomeChiamante = GetChiamante(NomeClasse, nomeMetodo);

            try
            {
                //Create temp objects
                BusinessObjectsDB.Acquisizione_ValoriCorrenti tipoDB = new BusinessObjectsDB.Acquisizione_ValoriCorrenti();


                tipoDB.TipoAcquisizione = TipoAcquisizione;
                tipoDB.Alimentazione = Alimentazione;
                tipoDB.TipoImmagine = TipoImmagine;
                tipoDB.Luminosita = Luminosita;
                tipoDB.Contrasto = Contrasto;
                tipoDB.Risoluzione = Risoluzione;
                tipoDB.FormatoPagina = FormatoPagina;
                tipoDB.Deskew = Deskew;
                tipoDB.Duplex = Duplex;
                tipoDB.EliminaPagineBianche = EliminaPagineBianche;
                tipoDB.CodiceProfilo = CodiceProfilo;
                tipoDB.Utente = Utente;
                tipoDB.IsNew = false;

                return tipoDB;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.T05_Errori_Funzioni);
                return null;
            }
        }


    }
}
