/*
 * Saves a group's settings by building SQL commands from three lists for one group code and
 * running them in a single ExecuteTransaction call. The commands come from group company rights,
 * group rights and managed file types, in that order. Any exception while building or running them
 * is reported through GeneraErrore with the shared static sender, and the method returns false.
 */
namespace GestoreFramework
{
    using System;
    using System.Collections.Generic;
    using System.Reflection.Emit;
    using Utility;
    using GestoreMessaggi;

    public class ClsCopiaImpostazioniGruppo : Cls_Base
    {
        private const string NomeClasse = "ClsCopiaImpostazioniGruppo";
        /// <summary>
        /// Static and public, so it is shared by every caller; this class never assigns it, so
        /// callers set it before calling the static method if the error report should name a
        /// sender.
        /// </summary>
        public static object senderStatico;

        public ClsCopiaImpostazioniGruppo() : base() { }

        public ClsCopiaImpostazioniGruppo(Object senderPerGestore) : base(senderPerGestore) { }

        public static bool CopiaImpostazioniGruppo(List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta, List<ClsDirittiGruppi> lstDirittiGruppi, List<ClsTipiFileGestiti> lstTipiFileGestiti, String codiceGruppo)
        {
            string NomeMetodo = "CopiaImpostazioniGruppo";
            string Chiamate = GetChiamante(NomeClasse, NomeMetodo);
            TnetSqlCommandCollection transaction = new TnetSqlCommandCollection();
            // An instance is needed only because SqlCommandTipiFileGestitiDaGruppo is called as an
            // instance method, unlike the two static builders above.
            ClsTipiFileGestiti tipiFileGestiti = new ClsTipiFileGestiti();

            try
            {

                //Dato il codice gruppo carica i diritti di gruppi ditta dei parametri esterni e setta i diritti del gruppo DownForm

                transaction.AddCommandColl(ClsDirittiGruppiDitta.SqlCommandDirittiGruppoDittaDaGruppi(lstDirittiGruppiDitta, codiceGruppo));
                transaction.AddCommandColl(ClsDirittiGruppi.SqlCommandSetDirittiGruppoDaGruppo(lstDirittiGruppi, codiceGruppo));
                transaction.AddCommandColl(tipiFileGestiti.SqlCommandTipiFileGestitiDaGruppo(lstTipiFileGestiti, codiceGruppo));
                
                if (transaction != null)
                {
                    TnetSql.ExecuteTransaction(transaction);
                }
                // True is reached only after all three builders and the execution have completed
                // without throwing.
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
                return false;
            }
        }


    }
}
