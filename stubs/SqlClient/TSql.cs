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

        // A column's type number (syscolumns.xtype, systypes.xtype): SQL Server's for char and varchar, one of its name's for the others.
        const string XType = "CASE DATA_TYPE WHEN 'char' THEN 175 WHEN 'varchar' THEN 167 ELSE CRC32(DATA_TYPE) END";

        // T-SQL form -> MariaDB form.
        static readonly KeyValuePair<Regex, string>[] Rules =
        {
            Rule(@"\bGETDATE\s*\(\s*\)", "NOW()"),
            Rule(@"\bISNULL\s*\(", "IFNULL("),
            Rule(@"\bLEN\s*\(", "CHAR_LENGTH("),
            // ISNUMERIC(x): 1 where x reads as a number (blanks, sign, digits, decimal point, exponent e or d), else 0. SQL Server's also takes
            // currency signs and thousands commas; the jobs ask ISNUMERIC(code + 'e0') = 1 (a plain number), which this answers alike
            Rule(@"\bISNUMERIC\s*(\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))", "($1 REGEXP '^[[:space:]]*[-+]?([0-9]+[.]?[0-9]*|[.][0-9]+)([eEdD][-+]?[0-9]+)?[[:space:]]*$$')"),
            Rule(@"(?<=[^\s;(])\s*(?=SELECT\s+(?:@@IDENTITY\b|SCOPE_IDENTITY\s*\())", "; "), // INSERT ... VALUES (...) SELECT @@IDENTITY: two statements
            Rule(@"\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "LAST_INSERT_ID()"),
            // CONVERT(datetime, CONVERT(varchar(10), x, 101)): x as mm/dd/yyyy text read back, so the day of x at midnight
            Rule(@"\bCONVERT\s*\(\s*DATETIME\s*,\s*CONVERT\s*\(\s*VARCHAR\s*\(\s*10\s*\)\s*,\s*((?:[^(),]|\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))+?)\s*,\s*101\s*\)\s*\)", "CAST(DATE($1) AS DATETIME)"),
            // CONVERT(type, x) without a style: CAST(x AS type)
            Rule(@"\bCONVERT\s*\(\s*(\w+(?:\s*\(\s*\w+\s*\))?)\s*,\s*((?:[^(),]|\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))+?)\s*\)", "CAST($2 AS $1)"),
            Rule(@"\bWITH\s*\(\s*NOLOCK\s*\)", ""),
            Rule(@"\bCOLLATE\s+\w+_CS_AS\b", "COLLATE utf8mb4_bin"),   // case- and accent-sensitive comparison
            Rule(@"\bdbo\s*\.\s*", ""),                 // dbo.Table: MariaDB has no schemas
            // sys.databases: the schemas, as the databases of a current SQL Server (level 150) in the simple recovery model
            Rule(@"\bsys\s*\.\s*databases\b", "(SELECT SCHEMA_NAME AS name, 150 AS compatibility_level, 'SIMPLE' AS recovery_model_desc FROM INFORMATION_SCHEMA.SCHEMATA) AS [databases]"),
            // INFORMATION_SCHEMA of SQL Server shows the current database only; MariaDB's shows every database.
            Rule(@"\b(INFORMATION_SCHEMA\s*\.\s*(?:COLUMNS|TABLES))(\s+(?:AS\s+)?)(?!WHERE\b)(\w+)(\s+WHERE\s+)", "$1$2$3$4$3.TABLE_SCHEMA = DATABASE() AND "),
            Rule(@"\b(INFORMATION_SCHEMA\s*\.\s*(?:COLUMNS|TABLES))(\s+WHERE\s+)", "$1$2$1.TABLE_SCHEMA = DATABASE() AND "),
            // sysobjects, syscolumns, systypes: SQL Server's catalog of the current database (tables U and views V, their columns with the
            // length of a character type, the type names), read from INFORMATION_SCHEMA
            Rule(@"(?<=\b(?:FROM|JOIN)\s+)sysobjects\b", "(SELECT TABLE_NAME AS name, TABLE_NAME AS id, CASE TABLE_TYPE WHEN 'VIEW' THEN 'V' ELSE 'U' END AS xtype FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = DATABASE()) AS sysobjects"),
            Rule(@"(?<=\b(?:FROM|JOIN)\s+)syscolumns\b", "(SELECT COLUMN_NAME AS name, TABLE_NAME AS id, " + XType + " AS xtype, " + XType + " AS xusertype, CHARACTER_MAXIMUM_LENGTH AS length FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = DATABASE()) AS syscolumns"),
            Rule(@"(?<=\b(?:FROM|JOIN)\s+)systypes\b", "(SELECT DISTINCT " + XType + " AS xtype, " + XType + " AS xusertype, DATA_TYPE AS name FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = DATABASE()) AS systypes"),
            // SELECT OBJECT_ID('name'): the table's id (its name, as sysobjects' id above) where it is in the current database, else NULL
            Rule(@"^\s*SELECT\s+OBJECT_ID\s*\(\s*N?(\u0001\d+\u0001)\s*\)\s*$", "SELECT (SELECT TABLE_NAME FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = $1)"),
            Rule(@"\bAS\s+N?VARCHAR\s*(?=\))", "AS CHAR"),  // CAST(x AS varchar): MariaDB wants a length, or CHAR
            Rule(@"\bAS\s+SMALLINT\s*(?=\))", "AS SIGNED"), // CAST(x AS smallint): MariaDB casts to SIGNED (an integer)
            // CONSTRAINT_COLUMN_USAGE joined to TABLE_CONSTRAINTS by name: MariaDB has KEY_COLUMN_USAGE, and names its keys PRIMARY in every table.
            Rule(@"\bINFORMATION_SCHEMA\s*\.\s*CONSTRAINT_COLUMN_USAGE\s+(\w+)\s+ON\s+(\w+)\s*\.\s*CONSTRAINT_NAME\s*=\s*\1\s*\.\s*CONSTRAINT_NAME\b",
                "INFORMATION_SCHEMA.KEY_COLUMN_USAGE $1 ON $2.CONSTRAINT_NAME = $1.CONSTRAINT_NAME AND $2.TABLE_SCHEMA = $1.TABLE_SCHEMA AND $2.TABLE_NAME = $1.TABLE_NAME AND $2.TABLE_SCHEMA = DATABASE()"),
            Rule(@"\bDELETE\s+(?!FROM\b)(?=(?:\w+|\u0002\d+\u0002)(?:\s*$|\s+(?!FROM\b)\w))", "DELETE FROM "), // DELETE Table WHERE ...
            // UPDATE alias SET ... FROM table alias JOIN ...: MariaDB names the joined tables after UPDATE
            Rule(@"\bUPDATE\s+(\w+)\s+SET\s+((?:(?!\bFROM\b)[^;])+?)\s+FROM\s+((?:\w+|\u0002\d+\u0002)\s+(?:AS\s+)?\1\b(?:(?!\bWHERE\b)[^;])*?)(?=\s+WHERE\b|\s*;|\s*$)", "UPDATE $3 SET $2"),
            // UPDATE [table] SET [col] = ... FROM [table] JOIN ...: the same, the column set named with its table (MariaDB would find it in both)
            Rule(@"\bUPDATE\s+(\u0002\d+\u0002)\s+SET\s+(\u0002\d+\u0002\s*=(?:(?!\bFROM\b)[^;])+?)\s+FROM\s+(\u0002\d+\u0002\s+(?:INNER\s+)?JOIN\b(?:(?!\bWHERE\b)[^;])*?)(?=\s+WHERE\b|\s*;|\s*$)", "UPDATE $3 SET $1.$2"),
            // SET IDENTITY_INSERT t ON/OFF: MariaDB takes the given values of an AUTO_INCREMENT column as they are
            Rule(@"\bSET\s+IDENTITY_INSERT\s+(?:\u0002\d+\u0002|\w+)\s+(?:ON|OFF)\b", ""),
            Rule(@"^\s*;+", ""),                         // ;WITH ...: no empty statement before
            Rule(@"\bROW_NUMBER\b(?!\s*\()", "[row_number]"), // row_number as a name
            Rule(@"(?<=\bFROM\s+)RELEASE\b", "[Release]"),    // the table Release (a keyword of MariaDB)
            Rule(@"(?<![\w.])(\d+)(?=(?:AND|OR|GROUP|ORDER)\b)", "$1 "),  // 10AND x: a number ends where the word begins
            Rule(@"(\u0001\d+\u0001)\s*\+", "$1 ||"),   // 'text' + x
            Rule(@"\+(\s*N?\u0001\d+\u0001)", "||$1"),  // x + 'text'
            Rule(@"\+(?=\s*IFNULL\s*\([^()]*,\s*N?\u0001\d+\u0001\s*\))", "||"), // x + ISNULL(y, 'text')
            // (SELECT x AS [text()] FROM (SELECT DISTINCT ... FROM t WHERE ...) a FOR XML PATH('')): the values joined, the inner FROM
            // taken up (MariaDB's derived tables see no outer columns)
            Rule(@"\bSELECT\s+((?:(?!\b(?:FROM|SELECT)\b)[^;])+?)\s+AS\s+\u0002\d+\u0002\s+FROM\s*\(\s*SELECT\s+DISTINCT\s+(?:(?!\bFROM\b)[^;])+?\s+FROM\s+([^;]+?)\)\s*\w+\s+FOR\s+XML\s+PATH\s*\(\s*\u0001\d+\u0001\s*\)",
                "SELECT GROUP_CONCAT(DISTINCT $1 SEPARATOR '') FROM $2"),
            // DDL: column types and table options
            Rule(@"\bIDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", "AUTO_INCREMENT"),
            Rule(@"\bN?VARCHAR\s*\(\s*MAX\s*\)|\bNTEXT\b", "LONGTEXT"),
            Rule(@"\bVARBINARY\s*\(\s*MAX\s*\)", "LONGBLOB"),
            Rule(@"\bUNIQUEIDENTIFIER\b", "CHAR(36)"),
            Rule(@"\bFLOAT\b(?!\s*\()", "DOUBLE"),       // float is 8 bytes in T-SQL
            Rule(@"\bDATETIME\b(?!\s*\()", "DATETIME(3)"),
            Rule(@"\bBIT\b", "BOOLEAN"),
            Rule(@"\b(?:NON)?CLUSTERED\b|\bON\s+PRIMARY\b", ""),
            // CREATE TABLE ... ALTER TABLE ... in one batch: a ';' between the statements
            Rule(@"(?<=[^\s;])\s+(?=ALTER\s+TABLE\b)", "; "),
            // ALTER TABLE t ADD [CONSTRAINT name] DEFAULT (x) FOR col: the column's default
            Rule(@"\bADD\s+(?:CONSTRAINT\s+(?:\u0002\d+\u0002|\w+)\s*)?DEFAULT\s*(\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\))\s*FOR\s+(\u0002\d+\u0002|\w+)", "ALTER COLUMN $2 SET DEFAULT $1"),
        };

        // SELECT [DISTINCT] TOP n / TOP (n): becomes LIMIT n at the end of that SELECT.
        static readonly Regex Top = new Regex(@"\bSELECT(\s+(?:DISTINCT|ALL))?\s+TOP\s*(?:\(\s*(?<n>[^()]+?)\s*\)|(?<n>\d+|@\w+))(?<pct>\s+PERCENT)?\s+", Options);
        static readonly Regex Union = new Regex(@"\G\bUNION\b", Options);

        // A table looked for in sys.objects by OBJECT_ID(N'[dbo].[name]') and type U: MariaDB lists its tables in INFORMATION_SCHEMA.TABLES.
        static readonly Regex SysObjectsTable = new Regex(@"\bsys\s*\.\s*objects\s+WHERE\s+object_id\s*=\s*OBJECT_ID\s*\(\s*N?'(?:\[?dbo\]?\.)?\[?([^'\[\]]+)\]?'\s*\)\s*AND\s+type\s+IN\s*\(\s*N?'U'\s*\)", Options);

        // sysobjects' id = OBJECT_ID(N'[dbo].[name]'): the id is the table's name (see sysobjects below).
        static readonly Regex SysObjectsId = new Regex(@"\bid\s*=\s*OBJECT_ID\s*\(\s*N?'(?:\[?dbo\]?\.)?\[?([^'\[\]]+)\]?'\s*\)", Options);

        // UPDATE t SET a = x.a, ... FROM (SELECT ...) x WHERE ...: MariaDB names the derived table after UPDATE; the columns set are t's.
        static readonly Regex UpdateFromDerived = new Regex(@"\bUPDATE\s+(\u0002\d+\u0002|\w+)\s+SET\s+((?:(?!\bFROM\b)[^;])+?)\s*FROM\s*(\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\)\s*(?:AS\s+)?\w+)(?=\s+WHERE\b|\s*;|\s*$)", Options);

        // DROP CONSTRAINT [PK_...]: MariaDB names every primary key PRIMARY.
        static readonly Regex DropPrimaryKey = new Regex(@"\bDROP\s+CONSTRAINT\s+\[PK_(?:[^\]]|\]\])*\]", Options);

        // EXECUTE sp_rename 'dbo.[old]', 'new', 'OBJECT' (literals or parameters): the table renamed.
        static readonly Regex RenameTable = new Regex(@"\bEXEC(?:UTE)?\s+sp_rename\s+(N?'(?:[^']|'')*'|@\w+)\s*,\s*(N?'(?:[^']|'')*'|@\w+)\s*(?:,\s*N?'OBJECT'\s*)?$", Options);

        static KeyValuePair<Regex, string> Rule(string pattern, string replacement)
        {
            return new KeyValuePair<Regex, string>(new Regex(pattern, Options), replacement);
        }

        public static string Rewrite(string sql)
        {
            if (string.IsNullOrEmpty(sql)) return sql;
            sql = SysObjectsTable.Replace(sql, "INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '$1'");
            sql = SysObjectsId.Replace(sql, "id = '$1'");
            sql = DropPrimaryKey.Replace(sql, "DROP PRIMARY KEY");
            sql = RenameTable.Replace(sql, "EXECUTE IMMEDIATE CONCAT('RENAME TABLE ', IF($1 LIKE 'dbo.%', SUBSTRING($1, 5), $1), ' TO [', $2, ']')");
            var pieces = new List<string>();
            string text = Pieces.Replace(sql, m =>
            {
                if (Bare.IsMatch(m.Value)) return m.Value.Substring(1, m.Value.Length - 2);
                string piece = m.Value[0] == '[' ? "[" + m.Value.Substring(1, m.Value.Length - 2).TrimEnd() + "]" : m.Value; // [name ]: trailing blanks don't count
                pieces.Add(piece.StartsWith("--") ? "/*" + piece.Substring(2).Replace("*/", "* /") + " */" : piece);
                char mark = m.Value[0] == '\'' ? '\u0001' : '\u0002';
                return mark + (pieces.Count - 1).ToString() + mark;
            });
            text = Batch(text);
            text = RewriteTop(text);
            text = UpdateFromDerived.Replace(text, m => "UPDATE " + m.Groups[1].Value + ", " + m.Groups[3].Value + " SET "
                + Regex.Replace(m.Groups[2].Value, @"(^|,)\s*(\u0002\d+\u0002|\w+)\s*=", "$1" + m.Groups[1].Value + ".$2 ="));
            foreach (var rule in Rules)
                text = rule.Key.Replace(text, rule.Value);
            return Restore.Replace(text, m => pieces[int.Parse(m.Groups[2].Value)]);
        }

        // A T-SQL batch (DECLARE @v / SET @v / IF ... [BEGIN ... END] [ELSE ...]) runs as a MariaDB block: BEGIN NOT ATOMIC
        // ... END, IF ... THEN ... [ELSE ...] END IF, a ';' after each statement; @v are session variables, so need no DECLARE.
        static readonly Regex BatchStart = new Regex(@"^\s*(?:DECLARE\s+@|SET\s+@|IF\b)", Options);
        static readonly Regex Paren = new Regex(@"\((?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!))\)");
        static readonly Regex Keyword = new Regex(@"(?<![@\w])(?:SELECT|INSERT|UPDATE|DELETE|SET|IF|ELSE|BEGIN|END|EXECUTE|DROP)\b", Options);
        static readonly KeyValuePair<Regex, string>[] BatchRules =
        {
            Rule(@"\bDECLARE\s+@\w+\s+(?:AS\s+)?\w+(?:\s*\u0003\d+\u0003)?", ""),
            Rule(@"(\bSELECT\s+@\w+)\s*=", "$1 :="),                       // SELECT @v = x  ->  SELECT @v := x
            Rule(@"\bEXEC(?:UTE)?\s*(\u0003\d+\u0003)", "EXECUTE IMMEDIATE $1"), // EXEC(@sql)
            Rule(@"\bQUOTENAME\s*(\u0003\d+\u0003)", "CONCAT('[', $1, ']')"),
        };

        static string Batch(string text)
        {
            if (!BatchStart.IsMatch(text)) return text;
            var groups = new List<string>();
            text = Paren.Replace(text, m => { groups.Add(m.Value); return "\u0003" + (groups.Count - 1) + "\u0003"; });
            foreach (var rule in BatchRules)
                text = rule.Key.Replace(text, rule.Value);
            var words = new List<KeyValuePair<string, string>>(); // keyword, text up to the next keyword
            MatchCollection found = Keyword.Matches(text);
            for (int k = 0; k < found.Count; k++)
            {
                int from = found[k].Index + found[k].Length, to = k + 1 < found.Count ? found[k + 1].Index : text.Length;
                words.Add(new KeyValuePair<string, string>(found[k].Value, text.Substring(from, to - from)));
            }
            int i = 0;
            string block = "BEGIN NOT ATOMIC " + Statements(words, ref i) + " END";
            return Regex.Replace(block, @"\u0003(\d+)\u0003", m => groups[int.Parse(m.Groups[1].Value)]);
        }

        static string Statements(List<KeyValuePair<string, string>> words, ref int i)
        {
            string result = "";
            while (i < words.Count && Key(words, i) != "END" && Key(words, i) != "ELSE")
                result += Statement(words, ref i) + "; ";
            return result;
        }

        static string Key(List<KeyValuePair<string, string>> words, int i)
        {
            return words[i].Key.ToUpperInvariant();
        }

        static string Statement(List<KeyValuePair<string, string>> words, ref int i)
        {
            string key = Key(words, i), statement = words[i].Key, rest = words[i++].Value;
            if (key == "BEGIN")
            {
                string body = Statements(words, ref i);
                if (i < words.Count) rest = words[i++].Value; // END
                return body.TrimEnd(' ', ';') + rest;
            }
            if (key == "IF")
            {
                string result = "IF " + rest.Trim() + " THEN " + Statement(words, ref i) + ";";
                if (i < words.Count && Key(words, i) == "ELSE" && words[i].Value.Trim().Length == 0)
                {
                    i++;
                    result += " ELSE " + Statement(words, ref i) + ";";
                }
                return result + " END IF";
            }
            statement += rest;
            int cases = Regex.Matches(rest, @"\bCASE\b", Options).Count;
            while (i < words.Count)
            {
                string next = Key(words, i);
                bool goesOn = next == "SET" && key == "UPDATE" || next == "SELECT" && (key == "INSERT" || Regex.IsMatch(statement, @"\b(?:UNION|ALL|EXCEPT|INTERSECT)\s*$", Options))
                    || (next == "ELSE" || next == "END") && cases > 0;
                if (!goesOn) break;
                if (next == "END") cases--;
                statement += words[i].Key + words[i].Value;
                cases += Regex.Matches(words[i++].Value, @"\bCASE\b", Options).Count;
            }
            return statement.Trim();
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
                // The end of this SELECT: the ')' that closes it, a ';', a UNION, or the end of the text.
                int end = m.Index + m.Length, depth = 0;
                bool union = false;
                for (; end < text.Length; end++)
                {
                    char c = text[end];
                    if (c == '(') depth++;
                    else if (c == ')' && depth-- == 0) break;
                    else if (c == ';' && depth == 0) break;
                    else if (depth == 0 && Union.IsMatch(text, end)) { union = true; break; }
                }
                while (end > 0 && char.IsWhiteSpace(text[end - 1])) end--;
                // IN (SELECT ... LIMIT n): MariaDB takes the limited SELECT as a derived table
                bool inList = !percent && Regex.IsMatch(text.Substring(0, m.Index), @"\bIN\s*\(\s*$", Options);
                // SELECT TOP n ... UNION SELECT TOP n ...: each branch its own, in parentheses: (SELECT ... LIMIT n) UNION (SELECT ... LIMIT n)
                union = !percent && (union || Regex.IsMatch(text.Substring(0, m.Index), @"\bUNION(?:\s+ALL)?\s*$", Options));
                if (!percent) text = text.Insert(end, " LIMIT " + n + (inList ? ") AS [top]" : union ? ")" : ""));
                text = text.Substring(0, m.Index) + (inList ? "SELECT * FROM (SELECT" : union ? "(SELECT" : "SELECT") + m.Groups[1].Value + " " + text.Substring(m.Index + m.Length);
            }
            return text;
        }
    }
}
