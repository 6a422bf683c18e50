/*
 * Lets the application browse a historical backup database. SettaConnessioneBackUp tests a
 * connection with the given credentials and requires the backup's database version to equal the
 * current one. Only then does it register the connection with DB.BackUpStorico and set the two
 * static fields, which are shared process-wide. ResetNavigazioneBackUp undoes only the DB-side
 * registration.
 */
using System;
using Utility;
namespace GestoreFramework
{
    public static class ClsBackUpNavigazione
    {
        /// <summary>
        /// Set to true only after a successful SettaConnessioneBackUp; nothing in this class sets
        /// it back to false, not even ResetNavigazioneBackUp.
        /// </summary>
        public static bool bNavigazioneStorico = false;
        /// <summary>
        /// Stored only on success, alongside the flag above.
        /// </summary>
        public static string PathIndicizzati = "";

        public static void ResetNavigazioneBackUp()
        {
            DB.BackUpStorico.ResetConnessioneBackUp();
        }

        public static bool SettaConnessioneBackUp(string NomeServer, string NomeDb, string userid, string PasswordDb, string TipoDB, string _PathIndicizzati,
            out string error)
        {
            error = "";
            try
            {
                error = "";
                ClsBusConnessioni cInstCn = new ClsBusConnessioni();
                cInstCn.DataBase = NomeDb;
                cInstCn.Server = NomeServer;
                cInstCn.Login = userid;
                cInstCn.Password = PasswordDb;
                cInstCn.TipoDatabase = TipoDB;
                string error1 = "";
                if (cInstCn.TestIstanzaConnessione(out error1))
                {
                    double VersioneDBCorrente;
                    if (!ClsFramework.TrovaVersioneDatabase(out VersioneDBCorrente))
                        return false;
                    double VersioneBackup = 0;
                    if (!DB.BackUpStorico.versioneDb(NomeServer, NomeDb, userid, PasswordDb, TipoDB, out VersioneBackup, out error))
                        return false;
                    // Versions are compared as doubles with exact equality, so a backup at 3.1
                    // against a current 3.2 is refused with the message below and no connection is
                    // registered.
                    if (VersioneDBCorrente != VersioneBackup)
                    {
                        error = "Database storico non allineato alla versione corrente.";
                        return false;
                    }
                    DB.BackUpStorico.SetNavigazioneBackUp(NomeServer, NomeDb, userid, PasswordDb, TipoDB);
                    bNavigazioneStorico = true;
                    PathIndicizzati = _PathIndicizzati;
                    return true;
                }
                else
                    return false;
            }
            catch (Exception ex)
            {
                // Any exception drops a partly set backup connection and returns the full
                // exception text in error.
                DB.BackUpStorico.ResetConnessioneBackUp();
                error = ex.ToString();
                return false;
            }
        }
    }
}
