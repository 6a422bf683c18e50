/*
 * Re-encrypts the stored passwords of the users from GetUtentiAggiornamento into the repeatable
 * form of EncryptDataOne. Each value is decoded with ClsCrypt and encrypted again, and an update
 * is queued only when the stored value would change. All queued updates run together in one
 * transaction at the end.
 */
using System;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Conversione delle password degli utenti nella forma che il login confronta (ClsEncryptionSecurity.EncryptDataOne).
    /// </summary>
    public static class ClsGDPR_Helper
    {
        public static bool ConvertiPwd(ref string risultato, ref string errore)
        {
            try
            {
                TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();
                foreach (DB.Utenti utente in DB.Utenti.GetUtentiAggiornamento())
                {
                    string password = "", cifrata = "";
                    // Users whose stored value ClsCrypt cannot decode are skipped and keep their
                    // value.
                    if (!ClsCrypt.Decrypt(utente.Password, ref password, false))
                        continue;
                    // An encryption error stops the whole run before any update executes, because
                    // commands only run after the loop.
                    if (!ClsEncryptionSecurity.EncryptDataOne(password, ref cifrata, ref errore))
                        return false;
                    // An unchanged value gets no command, so the final count covers only rewritten
                    // users.
                    if (cifrata == utente.Password)
                        continue;
                    utente.Password = cifrata;
                    comandi.AddCommand(utente.GetUpdateCommandAggiornaPwd());
                }
                if (comandi.Count > 0)
                    TnetSql.ExecuteTransaction(comandi);
                // One queued command per changed user.
                risultato = "Password convertite: " + comandi.Count;
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }
    }
}
