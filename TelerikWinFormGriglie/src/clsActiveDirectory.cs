/*
 * Wraps System.DirectoryServices.AccountManagement to read the logged-on Windows identity, check a
 * user name and password against a domain, and list the domain's groups or users by
 * SamAccountName. The private Contesto helper builds the PrincipalContext that the listing methods
 * query, either as the running identity or with the given credentials. Each public lookup catches
 * its own exceptions and returns a list or false instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.DirectoryServices.AccountManagement;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Utenti e gruppi di Active Directory, per importarli come utenti del programma
    /// </summary>
    public static class clsActiveDirectory
    {
        /// <summary>Dominio e nome dell'utente di Windows collegato</summary>
        public static bool GetCurrentUser(ref string dominio, ref string user)
        {
            // Both values come from the process environment and no directory query is made, so the
            // method returns true even on a machine outside a domain.
            dominio = Environment.UserDomainName;
            user = Environment.UserName;
            return true;
        }

        private static PrincipalContext Contesto(string dominio, string user, string password, bool bUtenteCorrente)
        {
            // With bUtenteCorrente the context binds to the machine's own domain as the running
            // user, and dominio, user and password are ignored.
            return bUtenteCorrente ? new PrincipalContext(ContextType.Domain) : new PrincipalContext(ContextType.Domain, dominio, user, password);
        }

        /// <summary>I nomi dei gruppi del dominio (vuoto se il dominio non risponde)</summary>
        public static List<string> GetElencoGruppo(string dominio, string user, string password, bool bUtenteCorrente)
        {
            List<string> gruppi = new List<string>();
            try
            {
                using (PrincipalContext contesto = Contesto(dominio, user, password, bUtenteCorrente))
                using (PrincipalSearcher ricerca = new PrincipalSearcher(new GroupPrincipal(contesto)))
                {
                    // The empty GroupPrincipal acts as a query-by-example filter, so FindAll
                    // yields every group; an exception part way through leaves the names gathered
                    // so far in the returned list.
                    foreach (Principal gruppo in ricerca.FindAll())
                        gruppi.Add(gruppo.SamAccountName);
                }
            }
            catch (Exception)
            {
                // dominio non raggiungibile: nessun gruppo
            }
            return gruppi;
        }

        /// <summary>Vero se utente e password sono validi sul dominio</summary>
        public static bool Authenticate(string dominio, string user, string password)
        {
            try
            {
                // The context names only the domain and the credentials are checked by
                // ValidateCredentials; any exception, such as an unreachable domain, is read as
                // false.
                using (PrincipalContext contesto = new PrincipalContext(ContextType.Domain, dominio))
                    return contesto.ValidateCredentials(user, password);
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>Gli utenti del dominio, o del solo gruppo indicato</summary>
        public static List<string> GetAllADUsers(string dominio, string user, string password, string gruppo, ref string errore)
        {
            List<string> utenti = new List<string>();
            try
            {
                // Unlike GetElencoGruppo, this always binds with the given credentials.
                using (PrincipalContext contesto = Contesto(dominio, user, password, false))
                {
                    if (string.IsNullOrEmpty(gruppo))
                    {
                        using (PrincipalSearcher ricerca = new PrincipalSearcher(new UserPrincipal(contesto)))
                            foreach (Principal utente in ricerca.FindAll())
                                utenti.Add(utente.SamAccountName);
                    }
                    else
                    {
                        // GetMembers(true) also expands nested groups, so users reached through a
                        // member group are listed too.
                        using (GroupPrincipal gruppoAD = GroupPrincipal.FindByIdentity(contesto, gruppo))
                            foreach (Principal utente in gruppoAD.GetMembers(true))
                                utenti.Add(utente.SamAccountName);
                    }
                }
            }
            catch (Exception ex)
            {
                // On failure the caller gets the users collected before the exception plus the
                // message in errore; on success errore is left as passed in.
                errore = ex.Message;
            }
            return utenti;
        }
    }
}
