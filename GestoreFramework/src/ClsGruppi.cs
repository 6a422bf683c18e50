/*
 * Represents a user group (code, extended description, administrator flag) and wraps the
 * Gruppi_Anagrafe table. It covers validation, reading groups into ClsGruppi lists, whole-table
 * replacement, deletion and a check for use in workflows. Rows map to objects the same way
 * everywhere: a flag of "S" means administrator, anything else means not. Methods catch their own
 * exceptions, report them to ClsGestioneMessaggi with the "grave" error type, and return false,
 * null or the list built so far. The row "Amministratori" is kept out of the delete-and-reinsert
 * in SetGruppi.
 */
using System;
using System.Collections.Generic;

using Utility;
using GestoreMessaggi;

namespace GestoreFramework
{
	public class ClsGruppi : Cls_Base
	{
        private const string NomeClasse = "ClsGruppi";
        /// <summary>
        /// Error sender used by the static methods SetGruppi, GetByPk and ValorizzaGruppoByDB.
        /// Being static, it is shared by every instance and stays null until assigned.
        /// </summary>
        public static object senderStatico;

		#region campi

		private string _codGruppo;
        private string _descrizioneEstesa;
        private bool _isAmministratore;

		#endregion

		#region costruttori
		public ClsGruppi()
		{}

        /// <summary>
        /// The sender goes to Cls_Base; instance methods report errors through senderPerGestore.
        /// </summary>
        public ClsGruppi(object sender)
            : base(sender) 
		{}
		#endregion

		#region properties
		public string CodGruppo
		{
			get { return _codGruppo; }
			set { _codGruppo = value; }
		}

        public string DescrizioneEstesa
        {
            get { return _descrizioneEstesa; }
            set { _descrizioneEstesa = value; }
        }

        public bool IsAmministratore
        {
            get { return _isAmministratore; }
            set { _isAmministratore = value; }
        }
		#endregion

		#region validazioni
        /// <summary>
        /// Stops at the first failed rule, raising one "grave" message and returning false. The
        /// operation changes only the existence check.
        /// </summary>
        public bool ValidaGruppo(ClsStrutture.enumOperazione operazione)
        {
            string NomeMetodo = "ValidaGruppo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // An empty or null code fails before any database access.
            if (_codGruppo == null || _codGruppo.Equals(string.Empty))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il codice gruppo non può essere nullo", ClsStrutture.enumTipoErrore.grave);
                return false;
            }
            // One lookup serves both branches: on insert the code must not exist yet, and on
            // modify it must exist. Other operations skip this check. If the lookup throws,
            // GetByPk reports the error and returns null, which here reads as "not found".
            ClsGruppi gruppo = GetByPk(_codGruppo);
            if (operazione == ClsStrutture.enumOperazione.inserimento )
            {
                if (gruppo != null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il gruppo è già esistente", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
            }
            else if(operazione == ClsStrutture.enumOperazione.modifica)
            {
                if (gruppo == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "Il gruppo selezionato non può essere modificato", ClsStrutture.enumTipoErrore.grave);
                    return false;
                }
            }
            // Checked after existence, so a call never raises more than one message.
            if (_descrizioneEstesa == null || _descrizioneEstesa.Equals(string.Empty))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, "La descrizione estesa è un dato obbligatorio", ClsStrutture.enumTipoErrore.grave);
                return false;
            }
            return true;
        }
		#endregion

		#region metodi statici che lavorano su DB

        /// <summary>
        /// Salva la lista passata in ingresso dopo aver eliminato quelli non presenti nella lista.
        /// </summary>
        public static bool SetGruppi(List<ClsGruppi> lst)
        {
            string NomeMetodo = "SetGruppi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            // Starts true; only an exception turns it false.
            bool risposta = true;
            try
            {
                // Deletes for every existing row except "Amministratori" are queued first, then
                // inserts for the list. The table ends up equal to the list plus that one row, so
                // an empty list removes every other group.
                DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();
                TnetSqlCommandCollection cmds = new TnetSqlCommandCollection();
                if (gruppi != null)
                {
                    foreach (DB.Gruppi_Anagrafe gr in gruppi)
                    {
                        if (!gr.CodGruppo.Equals("Amministratori"))
                        {
                            cmds.AddCommand(gr.GetDeleteCommand());
                        }
                    }
                }
                foreach (ClsGruppi g in lst)
                {
                    // An "Amministratori" entry in the list is skipped, since that row was kept
                    // rather than deleted.
                    if (!g.CodGruppo.Equals("Amministratori"))
                    {
                        DB.Gruppi_Anagrafe gr = new DB.Gruppi_Anagrafe();
                        gr.CodGruppo = g.CodGruppo;
                        gr.DescrizioneEstesa = g.DescrizioneEstesa;
                        gr.flagAmministratore = g.IsAmministratore ? "S" : "N";

                        cmds.AddCommand(gr.GetInsertCommand());
                    }
                }
                // Deletes and inserts run in one transaction, so either the whole replacement
                // applies or none of it does.
                TnetSql.ExecuteTransaction(cmds);
                // Cleanup of objects linked to removed groups runs as a separate call after the
                // transaction. An exception there still makes the method return false.
                DB.Gruppi_Anagrafe.DeleteOggettiCollegatiGruppiCancellati();
            }
            catch (Exception ex)
            {
                risposta = false;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            return risposta;
        }

        /// <summary>
        /// Recupera dal DB tutti i gruppi.
        /// </summary>
        public static List<ClsGruppi> GetAllGruppi()
        {
            string NomeMetodo = "GetAllGruppi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            List<ClsGruppi> lst = new List<ClsGruppi>();
            try
            {
                DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();
                if (gruppi != null)
                {
                    foreach (DB.Gruppi_Anagrafe g in gruppi)
                    {
                        ClsGruppi cGruppo = new ClsGruppi();
                        // "S" means administrator; any other value, null included, means not.
                        cGruppo.IsAmministratore = g.flagAmministratore == "S" ? true : false;
                        cGruppo.DescrizioneEstesa = g.DescrizioneEstesa;
                        cGruppo.CodGruppo = g.CodGruppo; 
                        lst.Add(cGruppo);
                    }
                }
                return lst;
            }
            catch (Exception ex)
            {
                // The error goes out with an empty sender, and the rows read before the failure
                // are still returned.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore("", Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return lst;
            }
        }
        
        /// <summary>
        /// Recupera dal DB tutti i gruppi.
        /// </summary>
        public bool GetGruppi(out List<ClsGruppi> lst)
        {
            string NomeMetodo = "GetGruppi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            // Unlike GetAllGruppi, a failure yields a null list together with false, so callers
            // must check the return value before using lst.
            bool risposta = false;
            List<ClsGruppi> lstRisposta = new List<ClsGruppi>();
            try
            {
                DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();
                // A null collection gives an empty list and true.
                if (gruppi != null)
                {
                    foreach (DB.Gruppi_Anagrafe g in gruppi)
                    {
                        ClsGruppi cGruppo = new ClsGruppi();
                        cGruppo.IsAmministratore = g.flagAmministratore == "S" ? true : false;
                        cGruppo.DescrizioneEstesa = g.DescrizioneEstesa;
                        cGruppo.CodGruppo = g.CodGruppo;
                        lstRisposta.Add(cGruppo);
                    }
                }
                risposta = true;
            }
            catch (Exception ex)
            {
                risposta = false;
                lstRisposta = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            lst = lstRisposta;
            return risposta;
        }
        /// <summary>
        /// Recupera dal DB tutti i gruppi non amministratori.
        /// </summary>
        public bool GetGruppiNonAmministratori(out List<ClsGruppi> lst)
        {
            string NomeMetodo = "GetGruppi";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = false;
            List<ClsGruppi> lstRisposta = new List<ClsGruppi>();
            try
            {
                DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();
                if (gruppi != null)
                {
                    foreach (DB.Gruppi_Anagrafe g in gruppi)
                    {
                        ClsGruppi cGruppo = new ClsGruppi();
                        cGruppo.IsAmministratore = g.flagAmministratore == "S" ? true : false;
                        cGruppo.DescrizioneEstesa = g.DescrizioneEstesa;
                        cGruppo.CodGruppo = g.CodGruppo;
                        // Keeps only rows whose flag is not "S", which includes rows with a null
                        // or any other flag.
                        if (!cGruppo.IsAmministratore)
                        {
                            lstRisposta.Add(cGruppo);
                        }
                    }
                }
                risposta = true;
            }
            catch (Exception ex)
            {
                risposta = false;
                lstRisposta = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            lst = lstRisposta;
            return risposta;
        }

        /// <summary>
        /// Recupera dal DB tutti i gruppi eccetto quello in input.
        /// </summary>
        /// <param name="codGruppo"></param>
        /// <param name="lst"></param>
        public bool GetGruppiTranneCorrente(string codGruppo, out List<ClsGruppi> lst)
        {
            string NomeMetodo = "GetGruppiTranneCorrente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = false;
            List<ClsGruppi> lstRisposta = new List<ClsGruppi>();
            try
            {
                DB.Gruppi_Anagrafe_Collection gruppi = DB.Gruppi_Anagrafe.GetAllCollection();
                if (gruppi != null)
                {
                    foreach (DB.Gruppi_Anagrafe g in gruppi)
                    {
                        // Exact, case-sensitive comparison. A null codGruppo excludes only rows
                        // whose code is null.
                        if (g.CodGruppo != codGruppo)
                        {
                            ClsGruppi cGruppo = new ClsGruppi();
                            cGruppo.IsAmministratore = g.flagAmministratore == "S" ? true : false;
                            cGruppo.DescrizioneEstesa = g.DescrizioneEstesa;
                            cGruppo.CodGruppo = g.CodGruppo;
                            lstRisposta.Add(cGruppo);
                        }
                    }
                }
                risposta = true;
            }
            catch (Exception ex)
            {
                risposta = false;
                lstRisposta = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            lst = lstRisposta;
            return risposta;
        }

        /// <summary>
        /// Verifica se il gruppo in input è presente nella lista.
        /// </summary>
        /// <param name="codGruppo"></param>
        /// <param name="lst"></param>
        public bool IsGruppoEsistente(string codGruppo, List<ClsGruppi> lst)
        {
            string NomeMetodo = "IsGruppoEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = false;

            try
            {
                // Scans the whole list without stopping at the first hit. A null list or an entry
                // with a null code throws, which is reported, and the method returns whatever it
                // found before the exception.
                foreach (ClsGruppi cGruppo in lst)
                {
                    if (cGruppo.CodGruppo.Equals(codGruppo))
                    {
                        risposta = true;
                    }
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            return risposta;
        }

        public static ClsGruppi GetByPk(string codGruppo)
        {
            string NomeMetodo = "GetByPk";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsGruppi gruppo = null;
                // Both "no such row" and an exception return null; only the reported message tells
                // them apart.
                DB.Gruppi_Anagrafe g = DB.Gruppi_Anagrafe.GetByPk(codGruppo);
                if (g != null)
                {
                    gruppo = ValorizzaGruppoByDB(g);
                }
                return gruppo;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return null;
            }
        }

        private static ClsGruppi ValorizzaGruppoByDB(DB.Gruppi_Anagrafe ga)
        {
            string NomeMetodo = "ValorizzaGruppoByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            ClsGruppi gruppo = new ClsGruppi();

            try
            {
                // Assigns fields directly, which matches the property setters since those have no
                // extra logic.
                gruppo._codGruppo = ga.CodGruppo;
                gruppo._descrizioneEstesa = ga.DescrizioneEstesa;
                gruppo._isAmministratore = ga.flagAmministratore == "S" ? true : false;

                return gruppo;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
                return null;
            }
        }

        public bool IsGruppoEsistente(List<ClsGruppi> lstGruppi)
        {
            string NomeMetodo = "IsGruppoEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = false;
            try
            {
                // Looks for duplicate codes. For each entry it counts the entries sharing its
                // code, itself included, so k is at least 1 and k > 1 means a repeat. For codes A,
                // B, A, i = 0 gives k = 2 and the method returns true at once. The == comparison
                // is ordinal and case-sensitive.
                for (int i = 0; i < lstGruppi.Count; i++)
                {

					int k = 0;
                    for (int x = 0; x < lstGruppi.Count; x++)
                    {
                        if (lstGruppi[i].CodGruppo == lstGruppi[x].CodGruppo)
                        {
							k++;
                        }
                    }
					if (k > 1)
					{
                        risposta = true;
                        return risposta;
					}
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            return risposta;
        }

        public bool EliminaGruppo(string codicegruppo)
        {
            string NomeMetodo = "IsGruppoEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = true;

            try
            {
                // A code with no row makes GetByPk return null, so Delete throws, and the catch
                // reports it and returns false.
                DB.Gruppi_Anagrafe gruppo = DB.Gruppi_Anagrafe.GetByPk(codicegruppo);
                gruppo.Delete();
            }
            catch (Exception ex)
            {
                risposta = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            return risposta;
        }

        public bool IsGruppoWorkflow(string codGruppo)
        {
            string NomeMetodo = "IsGruppoWorkflow";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            bool risposta = false;

            try
            {
                // True when GetTaskByCodGruppo returns anything non-null for the code. An error
                // also yields false, the same as "not used".
                risposta = DB.WF_Mod_Corpo.GetTaskByCodGruppo(codGruppo) == null ? false : true;

            }
            catch (Exception ex)
            {
                risposta = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.grave);
            }
            return risposta;
        }
		#endregion

	}
}
