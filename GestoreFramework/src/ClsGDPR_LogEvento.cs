/*
 * Adds two static logging entry points to ClsGDPR_Log that write through DB.GDPR_Log without
 * building an instance. Both first check that Modulo_GDPR is on the licence, using a short-lived
 * ClsSecurity, and that ClsEncryptionSecurity.GDPR_Modulo is true. InsertLogChiudi also reads
 * TipologiaLogAccessi to decide whether a logout is written for everyone, for administrators only,
 * or for nobody. InsertLogEvento converts its note enum into that value's description text before
 * writing. The user and company written come from ClsFramework.
 */
using System;
using GestoreMessaggi;
using Utility;
using System.Data.Common;
using System.Data.SqlClient;

namespace GestoreFramework
{
    public partial class ClsGDPR_Log
    {

        public static int InsertLogChiudi(ClsStrutture.enumTipoProvenienzaLog _Origine)
        {
            // Stays Nessuno unless both module checks pass and TipologiaLogAccessi is exactly 1 or
            // 2; any other value, or no value, keeps it and leads to a return of 0.
            ClsStrutture.TipoLog Settaggio = ClsStrutture.TipoLog.Nessuno;
            ClsSecurity objSec = new ClsSecurity(null);
            if (objSec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.Modulo_GDPR))
            {
                if (ClsEncryptionSecurity.GDPR_Modulo.Value)
                {
                    DB.GDPR_Parametri objParam = DB.GDPR_Parametri.GetFirst();
                    if (objParam.TipologiaLogAccessi.HasValue)
                    {
                        if (objParam.TipologiaLogAccessi.Value == 1)
                        {
                            Settaggio = ClsStrutture.TipoLog.Amministratori;
                        }

                        if (objParam.TipologiaLogAccessi.Value == 2)
                        {
                            Settaggio = ClsStrutture.TipoLog.Tutti;
                        }
                    }
                }
            }

            // Disposed once on every path, after the licence check that is its only use.
            objSec.Dispose(true);



            // For example, TipologiaLogAccessi 1 writes the logout only when
            // ClsFramework.IsAmministratore is true and returns 0 for other users; 2 writes it for
            // any user.
            if (Settaggio == ClsStrutture.TipoLog.Tutti || (Settaggio == ClsStrutture.TipoLog.Amministratori && ClsFramework.IsAmministratore))
            {
                // Returns whatever DB.GDPR_Log.InsertLog returns, with the Logout event and an
                // empty last argument.
                return DB.GDPR_Log.InsertLog(_Origine, ClsFramework.Login, GestoreFramework.ClsFramework.CodiceDitta, ClsStrutture.enumEventoLog.Logout, "");
            }
            else
            {
                return 0;
            }

        }





        /// <summary>
        /// Same as the four-argument overload with note Nessuna.
        /// </summary>
        public static int InsertLogEvento(ClsStrutture.enumEventoLog _evento, Int32 codCategoria, Int32 idCampo)
        {
            return InsertLogEvento(_evento, codCategoria, idCampo, ClsStrutture.enumEventoLogNote.Nessuna);
        }



        public static int InsertLogEvento(ClsStrutture.enumEventoLog _evento, Int32 codCategoria, Int32 idCampo, ClsStrutture.enumEventoLogNote _Note)
        {

            ClsSecurity objSec = new ClsSecurity(null);
            // Each early exit disposes and clears objSec before returning 0, so no path leaves it
            // undisposed.
            if (!objSec.IsModuloPresenteSuLic(ClsStrutture.enumModuli.Modulo_GDPR))
            {
                objSec.Dispose(true);
                objSec = null;
                return 0;
            }


            if (!ClsEncryptionSecurity.GDPR_Modulo.Value)
            {
                objSec.Dispose(true);
                objSec = null;
                return 0;
            }
            objSec.Dispose(true);
            objSec = null;

            // The note stored is the enum value's description text, not its name or number.
            string NoteMesseInDb = Utility.ClsStrutture.GetDescriptionFromEnumValue(_Note);

            return DB.GDPR_Log.InsertLogEvento(ClsFramework.Login, _evento, NoteMesseInDb, ClsFramework.CodiceDitta, codCategoria, idCampo, "");

        }

    }
}
