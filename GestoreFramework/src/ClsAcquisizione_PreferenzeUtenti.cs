/*
 * Maps a user's preference record (user, last profile, last device) between this business object
 * and the DB.Acquisizione_PreferenzeUtenti record. GetByLogin loads the record by its key and
 * copies it into a fresh instance through GetAcquisizione_PreferenzeUtentiByDB. Insert, Update and
 * Delete go the other way: ValorizzaRecordByDB builds a new DB record from the current properties,
 * and each method then calls the matching method on it. Every method reports exceptions through
 * ClsGestioneMessaggi.GeneraErrore with the instance's senderPerGestore and returns null or 0
 * instead of throwing.
 */
using System;
using DB;
namespace GestoreFramework
{
	public class ClsAcquisizione_PreferenzeUtenti : GestoreFramework.Cls_Base  
	{
		#region Private Member
		private const string NomeClasse = "ClsAcquisizione_PreferenzeUtenti";
		/// <summary>
		/// Static, so all instances share it, and it stays null until some caller assigns it; the
		/// methods of this class report errors through senderPerGestore instead.
		/// </summary>
		public static object senderStatico;
		
		private string utente;
		private int lastProfilo;
		private string lastPeriferica;

		#endregion



		#region Public Property
		public string Utente
		{
			get { return this.utente; }
			set { this.utente = value; }
		}
		public int LastProfilo
		{
			get { return this.lastProfilo; }
			set { this.lastProfilo = value; }
		}
		public string LastPeriferica
		{
			get { return this.lastPeriferica; }
			set { this.lastPeriferica = value; }
		}
		#endregion





		#region Constructor & Destructor
		public ClsAcquisizione_PreferenzeUtenti()
		{
		}
		/// <summary>
		/// Only this constructor stores a sender for error reports. The parameterless one assigns
		/// none, and GetByLogin builds its result with that one.
		/// </summary>
		public ClsAcquisizione_PreferenzeUtenti(object sender) : base(sender)
		{
			senderPerGestore = sender;
		}
		#endregion



		#region Routine Metodiche

		/// <summary>
		/// Returns a new instance rather than filling this one. The result is null both when no
		/// record has the login as key and when the lookup throws, so the two cases look the same
		/// to the caller.
		/// </summary>
		public ClsAcquisizione_PreferenzeUtenti GetByLogin(string login)
		{
			string metodo = "GetByLogin";
			string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

			try
			{
				DB.Acquisizione_PreferenzeUtenti dbAcq = DB.Acquisizione_PreferenzeUtenti.GetByPk(login);

				if (dbAcq != null)
				{
					return this.GetAcquisizione_PreferenzeUtentiByDB(dbAcq);
				}
				return null;
			}
			catch (Exception ex)
			{
				// This call uses the overload that takes two error-type enums and a message array,
				// while the other methods pass the exception text as one string.
				GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, Utility.clsErrori.enumTipoErrore.Critico, Utility.ClsStrutture.enumTipoErrore.Critico, new string[] { ex.ToString() });
				return null;
			}
		}

        private ClsAcquisizione_PreferenzeUtenti GetAcquisizione_PreferenzeUtentiByDB(DB.Acquisizione_PreferenzeUtenti DBAcquisizione)
        {
            string metodo = "GetAcquisizione_PreferenzeUtentiByDB";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                ClsAcquisizione_PreferenzeUtenti Richiesta = new ClsAcquisizione_PreferenzeUtenti();
                Richiesta.Utente = DBAcquisizione.Utente;
                // A null LastProfilo in the record leaves the property at its default of 0.
                if (DBAcquisizione.LastProfilo.HasValue)
                {
                    Richiesta.LastProfilo = DBAcquisizione.LastProfilo.Value;
                }            
                Richiesta.LastPeriferica = DBAcquisizione.LastPeriferica;
              
                return Richiesta;

            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }

        /// <summary>
        /// Returns whatever the DB record's Insert returns, or 0 if building or inserting throws;
        /// Update and Delete below follow the same pattern with their own DB method.
        /// </summary>
        public int Insert()
        {
            string metodo = "Insert";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                return this.ValorizzaRecordByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return 0;
            }
        }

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
        /// Copies all three properties into a new DB record. LastProfilo is cast to short, so it
        /// must lie between -32768 and 32767, and a profile that was null in the database is
        /// written back as 0.
        /// </summary>
        private DB.Acquisizione_PreferenzeUtenti ValorizzaRecordByDB()
        {
            string metodo = "ValorizzaRecordByDB";
            string nomeProcedura = GestoreFramework.Cls_Base.GetChiamante(NomeClasse, metodo);

            try
            {
                DB.Acquisizione_PreferenzeUtenti DbRich = new DB.Acquisizione_PreferenzeUtenti();
                DbRich.Utente = this.Utente;        
                DbRich.LastPeriferica = this.LastPeriferica;
                DbRich.LastProfilo = (short)this.LastProfilo;
                return DbRich;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, nomeProcedura, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Critico);
                return null;
            }
        }


		/// <summary>
		/// A plain list of preferences with an extra TotaleRighePerPaginazione value kept apart
		/// from Count; its value is whatever the caller assigns.
		/// </summary>
		[Serializable()]
		public class ClsAcquisizione_PreferenzeUtenti_Collection : System.Collections.Generic.List<ClsAcquisizione_PreferenzeUtenti>
		{
		
			#region Private Member
			int _totaleRighePerPaginazione;
			#endregion



			#region Public Property
			public int TotaleRighePerPaginazione
			{
				get { return this._totaleRighePerPaginazione; }
				set { this._totaleRighePerPaginazione = value; }
			}
			#endregion


			#region Constructor & Destructor
			public ClsAcquisizione_PreferenzeUtenti_Collection() : base()
			{
			}
			#endregion
		}

		
		#endregion
	}
}
