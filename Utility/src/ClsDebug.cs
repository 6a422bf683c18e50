using System;
using System.IO;

namespace Utility
{
    public static class ClsDebug
    {
        // Traccia di tutte le query (TnetSql); il programma non ha un'impostazione che la accenda.
        public static bool bAttivaDebugSQL;

        public static void SetAttivaDebug()
        {
            bAttivaDebugSQL = false;
        }

        // Aggiunge il testo in fondo al file, creando la cartella se manca.
        public static void ScriviLog(string pathFile, string testo)
        {
            string cartella = Path.GetDirectoryName(pathFile);
            if (!string.IsNullOrEmpty(cartella)) Directory.CreateDirectory(cartella);
            File.AppendAllText(pathFile, testo + Environment.NewLine);
        }

        public static void ScriviLogQuery(string sql)
        {
            ScriviLogQuery(sql, string.Empty);
        }

        public static void ScriviLogQuery(string sql, string idDb)
        {
            string pathFile = Path.Combine(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log"), "LogQuery.txt");
            ScriviLog(pathFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + (string.IsNullOrEmpty(idDb) ? "" : " [" + idDb + "]") + " " + sql);
        }
    }
}
