/*
 * Brings each requested base table into line with the management system one at a time and gathers
 * the failures into one error string. With no codes given, it falls back to the codes of the
 * headers returned by ClsTabellaBase. It reports success only if no table failed.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;

namespace GestoreFramework
{
    public static class ClsAlimentaTabelleBaseMassiva
    {
        public const String C_NomeFileLog = "Log Elaborazione Archiviazione Tabella di base.log";


        /// <summary>
        /// Alimenta Massivamente Tabelle Di Base
        /// </summary>
        /// <param name="elencoTabelleBase"> I codici Delle Tabelle di Base Da Alimentare</param>
        /// <param name="Errore">Errore compreso eventuale messaggio di ritorno</param>
        /// <returns></returns>
        public static Boolean AlimentaMassiva(List<int> elencoTabelleBase, out String Errore)
        {
         
            Errore = "";

            try
            {
                // A null or empty list means all tables, taken from the headers sorted by
                // Descrizione. A header with a null Codice throws on Value and lands in the catch
                // below.
                if (elencoTabelleBase == null || elencoTabelleBase.Count == 0)
                {


                    TestaTabellaBase_Collection testeBase = ClsTabellaBase.GetTestateTabellaBaseVisibilityOrderBy(true, "Descrizione");
                    if (testeBase != null && testeBase.Count > 0)
                    {
                        elencoTabelleBase = testeBase.Select(x => x.Codice.Value).ToList();
                    }

                }


                // Checked again because the fallback query may also return nothing.
                if (elencoTabelleBase == null || elencoTabelleBase.Count == 0)
                {
                    Errore = "Tabelle di base non trovate";
                    return false;
                }


                Boolean bErrore = false;

                foreach (int cod in elencoTabelleBase)
                {
                    ClsTabellaBase ctb = new ClsTabellaBase(null);

                    string Err = "";

                    // A code that cannot be loaded is skipped without touching Errore or bErrore.
                    if (ctb.ValorizzaClasseTabellaByCodice(cod))
                    {
                        if (!ctb.AllineaGestionale(String.Empty, true, out Err))  
                        {
                            // Each failure goes on its own new line, naming the description, code
                            // and message, so two failing tables give two lines.
                            Errore = Errore + Environment.NewLine + " Tabella " + ctb.TestataTB.Descrizione + " ( " + ctb.TestataTB.Codice + " ) " + Err;
                            bErrore = true;
                        }
                    }
                 
                }

                if (bErrore)
                {
                    return false;
                }
                else
                    return true;


            }
            catch (Exception er)
            {
                // Only the exception message is kept, so messages already collected for earlier
                // tables are overwritten.
                Errore = er.Message;
                return false;
            }

        }

    }
}
