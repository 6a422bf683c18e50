/*
 * Adds rows to the database with SQL that can run many times without harm. Each statement is an IF
 * NOT EXISTS insert: parameters 56 and 57 go into ElencoParametri and document type TD20 goes into
 * FE_DEC_TipoDocumento. AggiornaCampi queues the statements in a TnetSqlCommandCollection and
 * hands them to TnetSql.ExecuteTransaction together. Any exception comes back as text through err
 * and is not thrown. Dispose follows the standard pattern, and Dispose(Boolean) does nothing.
 */
using System;

namespace DB
{
    /// <summary>
    /// Serie di script che devono essere eseguiti prima del Login in modo
    /// da correggere eventuali bug/upgrade del database
    /// </summary>
    public class HH_Fix : IDisposable
    {
        /// <summary>
        /// Esegue tutti i comandi SQL atti ad aggiornare il database
        /// </summary>
        /// <returns>
        /// True in caso di successo
        /// </returns>
        public Boolean AggiornaCampi(out String err)
        {
            // err starts as null, so a caller that gets true also sees null; only the catch block
            // fills it.
            err = null;
            // cmd is reused for each statement, and each text is queued before the next one
            // overwrites it.
            String cmd = null;

            try
            {
                TnetSql.BeginTransaction(TnetSql.ConnectionString);

                var ts = new TnetSqlCommandCollection();

                // Because of the IF NOT EXISTS guard, nothing is inserted when row 56 is already
                // there, so this can run on every start without adding a second row.
                cmd = @"IF NOT EXISTS (
                                SELECT *
                                FROM [ElencoParametri]
                                WHERE [IdParametro] = 56
                            )
                            INSERT INTO [dbo].[ElencoParametri]
                                ([IdParametro], [DescrizioneParametro], [Note])
                            VALUES
                                (56, 'FE_RITARDO_SECONDI_INVIO_FE_EMESSE', 'Definisce l''intervallo di ritardo in secondi per l''invio di una Fattura Elettronica Emessa verso il provider Doceasy. 0 = Disabilitato')";
                ts.AddCommand(cmd);

                cmd = @"IF NOT EXISTS (
                                SELECT *
                                FROM [ElencoParametri]
                                WHERE [IdParametro] = 57
                            )
                            INSERT INTO [dbo].[ElencoParametri]
                                ([IdParametro], [DescrizioneParametro], [Note])
                            VALUES
                                (57, 'DISABILITA_ACCESSO_DOCEASY_APIKEY', 'Disabilita il login a Doceasy con le ApiKey. S = Disabilita, N = Abilita')";
                ts.AddCommand(cmd);

                // Same guard as the parameter rows, but it checks Codice instead of IdParametro.
                cmd = @"IF NOT EXISTS (
                                SELECT 1
                                FROM [FE_DEC_TipoDocumento]
                                WHERE [Codice] = 'TD20'
                            )
                            INSERT INTO [dbo].[FE_DEC_TipoDocumento]
                                ([Codice], [Descrizione])
                            VALUES
                                ('TD20', 'autofattura')";
                ts.AddCommand(cmd);

                // Nothing runs until all three statements are queued; true is returned only if
                // ExecuteTransaction returns without throwing.
                TnetSql.ExecuteTransaction(ts);
                return true;
            }
            catch(Exception ex)
            {
                // ex.ToString() gives the exception type, message and stack trace; the exception
                // goes no further and the method returns false.
                err = ex.ToString();
            }

            return false;
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Dispose() calls this with true and then suppresses finalization.
        /// </summary>
        protected virtual void Dispose(Boolean disposing)
        {
            
        }
    }
}
