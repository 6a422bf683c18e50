/*
 * Selects six columns, aliased File, Cliente, Data, Anno, Serie and Numero, from a table whose
 * name and column names are passed in. Rows are filtered by a customer-code list, a date range and
 * a company code. The DataTable comes back, or null when no row matches.
 */
using System;

using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.Text.RegularExpressions;


namespace AccessoDB.Personalizzazioni
{
    public class HH_Clienti_GetDoc
    {
        /// <summary>
        /// Accepts null, blank text, or comma-separated SQL literals: quoted strings with doubled
        /// inner quotes and an optional N, or numbers. "'C1', N'O''K', 12" passes; "C1" throws.
        /// </summary>
        private static string SqlLiteralList(string value)
        {
            const string item = @"(?:N?'(?:[^']|'')*'|[-+]?(?:\d+(?:\.\d*)?|\.\d+)(?:[eE][-+]?\d+)?)";
            if (value != null && !Regex.IsMatch(value, @"^\s*(?:" + item + @"\s*(?:,\s*" + item + @"\s*)*)?\z"))
                throw new ArgumentException("Valore non valido: " + value);
            return value;
        }
        public static DataTable GetListaFile(string campoNomeFile, string campoCodiceDitta, string nomeTabella,
                                            string campoCodCliente, string campoData, string campoAnno, string campoSerie, string campoNumero,
                                            string listaClienti, DateTime daData, DateTime aData, string CodiceDitta)
        {
            DataTable dtb = TnetSql.ExecuteReader(" SELECT " + campoNomeFile + " AS [File], [" + campoCodCliente + "] AS Cliente, [" + campoData + "] AS Data, " +
                " [" + campoAnno + "] AS Anno, [" + campoSerie + "] AS Serie, [" + campoNumero + "] AS Numero " +
                " FROM [" + nomeTabella + "] " +
                " WHERE [" + campoCodCliente + "] IN (" + SqlLiteralList(listaClienti) + ") " +
                " AND [" + campoData + "] BETWEEN CONVERT(datetime,'" + daData.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) + "',103) AND CONVERT(datetime,'" + aData.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) + "',103) " +
                " AND " + campoCodiceDitta + "='" + (CodiceDitta ?? "").Replace("'", "''") + "'"
                );

            if (dtb.Rows.Count > 0)
                return dtb;
            else
                return null;
        }
    }
}
