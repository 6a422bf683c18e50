// Part of the SqlClient stand-in (SQL Server -> MariaDB): rewrites the T-SQL forms that MariaDB in sql_mode MSSQL
// does not take. String literals, quoted names and comments are set aside first and left as they are.
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace System.Data.SqlClient
{
    internal static class TSql
    {
        const RegexOptions Options = RegexOptions.IgnoreCase | RegexOptions.CultureInvariant;

        // A set-aside piece stands in the text as \u0001n\u0001 (string literal) or \u0002n\u0002 (name, comment).
        static readonly Regex Pieces = new Regex(@"'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[(?:[^\]]|\]\])*\]|--[^\r\n]*|/\*.*?\*/", RegexOptions.Singleline);
        static readonly Regex Restore = new Regex(@"([\u0001\u0002])(\d+)\1");

        // Bracketed names that are no names: the schema dbo, the filegroup PRIMARY and column types ([nvarchar](50), [int], ...).
        static readonly Regex Bare = new Regex(@"^\[(?:dbo|PRIMARY|n?varchar|int|smallint|bigint|float|datetime|bit|decimal|numeric)\]$", Options);

        // T-SQL form -> MariaDB form.
        static readonly KeyValuePair<Regex, string>[] Rules =
        {
            Rule(@"\bGETDATE\s*\(\s*\)", "NOW()"),
            Rule(@"\bISNULL\s*\(", "IFNULL("),
            Rule(@"\bLEN\s*\(", "CHAR_LENGTH("),
            Rule(@"\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "LAST_INSERT_ID()"),
            Rule(@"\bWITH\s*\(\s*NOLOCK\s*\)", ""),
            Rule(@"\bdbo\s*\.\s*", ""),                 // dbo.Table: MariaDB has no schemas
            Rule(@"(\u0001\d+\u0001)\s*\+", "$1 ||"),   // 'text' + x
            Rule(@"\+(\s*N?\u0001\d+\u0001)", "||$1"),  // x + 'text'
            // DDL: column types and table options
            Rule(@"\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "AUTO_INCREMENT"),
            Rule(@"\bN?VARCHAR\s*\(\s*MAX\s*\)|\bNTEXT\b", "LONGTEXT"),
            Rule(@"\bVARBINARY\s*\(\s*MAX\s*\)", "LONGBLOB"),
            Rule(@"\bUNIQUEIDENTIFIER\b", "CHAR(36)"),
            Rule(@"\bFLOAT\b(?!\s*\()", "DOUBLE"),       // float is 8 bytes in T-SQL
            Rule(@"\bDATETIME\b(?!\s*\()", "DATETIME(3)"),
            Rule(@"\bBIT\b", "BOOLEAN"),
            Rule(@"\b(?:NON)?CLUSTERED\b|\bON\s+PRIMARY\b", ""),
        };

        // SELECT [DISTINCT] TOP n / TOP (n): becomes LIMIT n at the end of that SELECT.
        static readonly Regex Top = new Regex(@"\bSELECT(\s+(?:DISTINCT|ALL))?\s+TOP\s*(?:\(\s*(?<n>[^()]+?)\s*\)|(?<n>\d+|@\w+))(?<pct>\s+PERCENT)?\s+", Options);

        static KeyValuePair<Regex, string> Rule(string pattern, string replacement)
        {
            return new KeyValuePair<Regex, string>(new Regex(pattern, Options), replacement);
        }

        public static string Rewrite(string sql)
        {
            if (string.IsNullOrEmpty(sql)) return sql;
            var pieces = new List<string>();
            string text = Pieces.Replace(sql, m =>
            {
                if (Bare.IsMatch(m.Value)) return m.Value.Substring(1, m.Value.Length - 2);
                string piece = m.Value[0] == '[' ? "[" + m.Value.Substring(1, m.Value.Length - 2).TrimEnd() + "]" : m.Value; // [name ]: trailing blanks don't count
                pieces.Add(piece.StartsWith("--") ? "/*" + piece.Substring(2).Replace("*/", "* /") + " */" : piece);
                char mark = m.Value[0] == '\'' ? '\u0001' : '\u0002';
                return mark + (pieces.Count - 1).ToString() + mark;
            });
            text = RewriteTop(text);
            foreach (var rule in Rules)
                text = rule.Key.Replace(text, rule.Value);
            return Restore.Replace(text, m => pieces[int.Parse(m.Groups[2].Value)]);
        }

        static string RewriteTop(string text)
        {
            var matches = Top.Matches(text);
            for (int k = matches.Count - 1; k >= 0; k--)
            {
                Match m = matches[k];
                string n = m.Groups["n"].Value;
                bool percent = m.Groups["pct"].Success;
                if (percent && n != "100") continue;
                // The end of this SELECT: the ')' that closes it, a ';', or the end of the text.
                int end = m.Index + m.Length, depth = 0;
                for (; end < text.Length; end++)
                {
                    char c = text[end];
                    if (c == '(') depth++;
                    else if (c == ')' && depth-- == 0) break;
                    else if (c == ';' && depth == 0) break;
                }
                while (end > 0 && char.IsWhiteSpace(text[end - 1])) end--;
                if (!percent) text = text.Insert(end, " LIMIT " + n);
                text = text.Substring(0, m.Index) + "SELECT" + m.Groups[1].Value + " " + text.Substring(m.Index + m.Length);
            }
            return text;
        }
    }
}
