/*
 * Reads and writes a user's acquisition profiles; each profile has a numeric code within a user
 * and a description. Lookups by login, by code and login, or by description and login call the
 * DB.Acquisizione_Profili finders. GetClsAcquisizione_ProfiliByDB then copies each record into a
 * new ClsAcquisizione_Profili. Writes go the other way through ValorizzaRecordByDB, and Insert
 * first works out the next free code from the user's existing profiles. Lookup methods report
 * exceptions against the static senderStatico and write methods against the instance's
 * senderPerGestore; every method returns null, false or 0 on failure.
 */
using System;
using DB;

namespace GestoreFramework
{
	public class ClsAcquisizione_Profili : GestoreFramework.Cls_Base  
	{
		#region Private Member
		private const string NomeClasse = "ClsAcquisizione_Profili";
		/// <summary>
		/// Static and shared by all instances. The lookup methods pass it to GeneraErrore, so their
		/// errors carry a sender only if it was assigned beforehand; otherwise null is passed.
		/// </summary>
		public static object senderStatico;
		private int codice;
		private string utente;
		private string descrizione;
		#endregion



		#region Public Property
		public int Codice
		{
			get { return this.codice; }
			set { this.codice = value; }
		}
		public string Utente
		{
			get { return this.utente; }
			set { this.utente = value; }
		}
		public string Descrizione
		{
			get { return this.descrizione; }
			set { this.descrizione = value; }
		}
		#endregion





		#region Constructor & Destructor
		public ClsAcquisizione_Profili()
		{
		}
        public ClsAcquisizione_Profili(object sender)
            : base(sender)
        {
            this.senderPerGestore = sender;
        }
		#endregion



		#region Routine Metodiche
        /// <summary>
        /// Converts every record the DB finder returns for the login. A null from the finder gives
        /// an empty collection, while an exception gives null.
        /// </summary>
        public ClsAcquisizione_Profili_Collection GetByPKlogin(object par_login)
        {
            string metodo = "GetByPKlogin";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                DB.Acquisizione_Profili_Collection ArrayDBRichiesta = DB.Acquisizione_Profili.GetBylogin(par_login);
                ClsAcquisizione_Profili_Collection ArrayClsRichiesta = new ClsAcquisizione_Profili_Collection();
                ClsDitte ditte = new ClsDitte();
                if (ArrayDBRichiesta != null)
                {

                    foreach (DB.Acquisizione_Profili Richiesta in ArrayDBRichiesta)
                    {
                        ArrayClsRichiesta.Add(this.GetClsAcquisizione_ProfiliByDB(Richiesta));
                    }
                }
                return ArrayClsRichiesta;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// Static existence check: true when a profile with this description exists for the login.
        /// It returns false when none exists and also when the lookup throws, so an error reads as
        /// absent.
        /// </summary>
        public static bool GetEsistenzaByDescrizioneLogin(object par_Descrizione, object par_Login)
        {
            string metodo = "GetEsistenzaByDescrizioneLogin";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                if (DB.Acquisizione_Profili.GetByDescrizioneLogin(par_Descrizione, par_Login) != null)
                {
                    return true;
                }
                return false;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return false;
            }
        }

        /// <summary>
        /// Uses the same finder as GetEsistenzaByDescrizioneLogin but returns the converted
        /// profile, or null when none matches or on error.
        /// </summary>
        public ClsAcquisizione_Profili GetByPKLoginDescrizione(object par_Descrizione, object par_Login)
        {
            string metodo = "GetEsistenzaByDescrizioneLogin";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                
                DB.Acquisizione_Profili ArrayDBRichiesta = DB.Acquisizione_Profili.GetByDescrizioneLogin(par_Descrizione, par_Login);
                if (ArrayDBRichiesta != null)
                {
                    return this.GetClsAcquisizione_ProfiliByDB(ArrayDBRichiesta);
                }

                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// Looks up one profile by its composite key of code and login, and returns null when it is
        /// missing or the lookup throws.
        /// </summary>
        public ClsAcquisizione_Profili GetByPK(object par_Codice, object par_Login)
        {
            string metodo = "GetByPKlogin";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                DB.Acquisizione_Profili ArrayDBRichiesta = DB.Acquisizione_Profili.GetByPk(par_Codice, par_Login);
                if (ArrayDBRichiesta != null)
                {
                    return this.GetClsAcquisizione_ProfiliByDB(ArrayDBRichiesta);
                }
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// The stored code is one more than the highest non-null code among this user's profiles,
        /// and the method returns that code. For example, existing codes 1, 3 and null give 4, and
        /// a user with no profiles (or a finder returning null) gets 1. The Codice property is
        /// neither used nor updated. An exception returns 0, which the scan cannot produce because
        /// it starts from 0 and adds one.
        /// </summary>
        public int Insert()
        {
            string metodo = "Insert";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                DB.Acquisizione_Profili ProfiloDB = this.ValorizzaRecordByDB();
                DB.Acquisizione_Profili_Collection ProfiliUtente = DB.Acquisizione_Profili.GetBylogin(this.utente);
                int _codice = 0;
                if (ProfiliUtente != null)
                {
                    foreach (DB.Acquisizione_Profili _Profilo in ProfiliUtente)
                    {
                        if (_Profilo.Codice.HasValue == true)
                        {
                            if (_Profilo.Codice.Value > _codice)
                            {
                                _codice = _Profilo.Codice.Value;
                            }
                        }
                    }
                }
                _codice++;
                // The new code must fit in a short, because the DB record stores it as that type
                // while the method returns it as an int.
                ProfiloDB.Codice = (short)_codice;
                // The DB Insert's own result is not checked; the computed code is returned as long
                // as no exception is thrown.
                ProfiloDB.Insert();
                return _codice;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

        /// <summary>
        /// Sends a record built from all three current properties to the DB layer's Update and
        /// returns its result, or 0 on exception. Delete below does the same with Delete.
        /// </summary>
        public int Update()
        {
            string metodo = "Update";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                return this.ValorizzaRecordByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

        public int Delete()
        {
            string metodo = "Delete";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                return this.ValorizzaRecordByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

        /// <summary>
        /// Copies Utente, Codice and Descrizione into a new DB record; Codice is cast to short, so
        /// it must fit that range.
        /// </summary>
        private DB.Acquisizione_Profili ValorizzaRecordByDB()
        {
            string metodo = "GetClsAcquisizione_ProfiliByDB";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                DB.Acquisizione_Profili Record = new DB.Acquisizione_Profili();
                Record.Utente = this.utente;
                Record.Codice = (short)this.Codice;
                Record.Descrizione = this.Descrizione;
                return Record;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// Builds a fresh instance from a DB record, created without a sender; a null code in the
        /// record leaves Codice at 0.
        /// </summary>
        private ClsAcquisizione_Profili GetClsAcquisizione_ProfiliByDB(DB.Acquisizione_Profili DBAcquisizione)
        {
            string metodo = "GetClsAcquisizione_ProfiliByDB";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                ClsAcquisizione_Profili Richiesta = new ClsAcquisizione_Profili();
                Richiesta.Utente = DBAcquisizione.Utente;
                if (DBAcquisizione.Codice.HasValue)
                {
                    Richiesta.Codice = DBAcquisizione.Codice.Value;
                }
                Richiesta.Descrizione = DBAcquisizione.Descrizione;
                return Richiesta;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

		


        /// <summary>
        /// A list of profiles with an extra TotaleRighePerPaginazione value held apart from Count
        /// and set only by callers.
        /// </summary>
        [Serializable()]
        public class ClsAcquisizione_Profili_Collection : System.Collections.Generic.List<ClsAcquisizione_Profili>
        {
            int _totaleRighePerPaginazione;
            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }

            public ClsAcquisizione_Profili_Collection()
                : base()
            {
            }
        }
		
		#endregion
	}
}
