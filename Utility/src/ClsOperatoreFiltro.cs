/*
 * Translates the filter operator labels shown to users, Italian words or comparison symbols, into
 * bare SQL operators, parameterized WHERE fragments and Telerik FilterOperator values, and back.
 * It also lists the operators that fit a field by a one-letter type code, and derives that code
 * from a DataColumn's CLR type through a SqlDbType. The letters SQLBusinessFileType produces are
 * the ones the listing methods branch on; each checks "A" and sometimes "D" or "S", and any other
 * letter gets the comparison list. No method keeps state.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Telerik.WinControls.Data;

namespace Utility {
    public static class ClsOperatoreFiltro {
        /// <summary>
        /// Maps a label to a bare SQL operator; symbols such as "=" and any unknown label come back
        /// unchanged. The three LIKE labels all give "LIKE" because no wildcards are placed here,
        /// "da" becomes "&gt;=", and "non nullo" gives an empty string.
        /// </summary>
        public static String GetOperatoreSql(String operatore) {
            switch (operatore) {
                case "contiene": return "LIKE";
                case "finisce per": return "LIKE";
                case "not like": return "NOT LIKE";
                case "non nullo": return String.Empty;
                case "nullo": return "IS NULL";
                case "non contiene": return "NOT LIKE";
                case "inizia per": return "LIKE";
                case "da": return ">=";
                default: return operatore;
            }
        }

        public static string GetStringWhereOperatoreSql(string operatore, int indexParam1, int indexParam2, ref string Valore1) {
            switch (operatore) {
                case "contiene":
                    Valore1 = "%" + Valore1 + "%";
                    return " LIKE @p" + indexParam1 + " ";
                case "finisce per":
                    Valore1 = "%" + Valore1;
                    return " LIKE @p" + indexParam1;
                case "not like":
                    Valore1 = "%" + Valore1 + "%";
                    return " NOT LIKE @p" + indexParam1 + " ";
                case "non contiene":
                    Valore1 = "%" + Valore1 + "%";
                    return " NOT LIKE @p" + indexParam1 + " ";
                case "inizia per":
                    Valore1 = Valore1 + "%";
                    return " LIKE @p" + indexParam1;
                // With indexParam2 = 3 the result is " BETWEEN @p2 AND @p3"; an index of 0 or less
                // gives the open bound ">= @p2". Valore1 is left unchanged.
                case "da":
                    if (indexParam2 > 0)
                        return " BETWEEN @p" + indexParam1 + " AND @p" + indexParam2;
                    else
                        return ">= @p" + indexParam1;
                // No space is added on either side of the operator, so "=" with index 4 gives
                // "=@p4".
                default:
                    return operatore + "@p" + indexParam1;
            }
        }

        /// <summary>
        /// Converts one of 17 labels to the Telerik operator; any other label, including "da",
        /// gives FilterOperator.None.
        /// </summary>
        public static FilterOperator GetOperatore(string s) {
            switch (s) {
                case "contiene": return FilterOperator.Contains;
                case "finisce per": return FilterOperator.EndsWith;
                case "contenuto in": return FilterOperator.IsContainedIn;
                case "=": return FilterOperator.IsEqualTo;
                case ">": return FilterOperator.IsGreaterThan;
                case ">=": return FilterOperator.IsGreaterThanOrEqualTo;
                case "<": return FilterOperator.IsLessThan;
                case "<=": return FilterOperator.IsLessThanOrEqualTo;
                case "like": return FilterOperator.IsLike;
                case "non è contenuto in": return FilterOperator.IsNotContainedIn;
                case "<>": return FilterOperator.IsNotEqualTo;
                case "not like": return FilterOperator.IsNotLike;
                case "non nullo": return FilterOperator.IsNotNull;
                case "nullo": return FilterOperator.IsNull;
                case "Nessuno": return FilterOperator.None;
                case "non contiene": return FilterOperator.NotContains;
                case "inizia per": return FilterOperator.StartsWith;
                default: return FilterOperator.None;
            }
        }

        /// <summary>
        /// Inverse of the string overload for the same 17 pairs, so label to operator to label
        /// round-trips; any other value gives "Nessuno".
        /// </summary>
        public static string GetOperatore(FilterOperator e) {
            switch (e) {
                case FilterOperator.Contains: return "contiene";
                case FilterOperator.EndsWith: return "finisce per";
                case FilterOperator.IsContainedIn: return "contenuto in";
                case FilterOperator.IsEqualTo: return "=";
                case FilterOperator.IsGreaterThan: return ">";
                case FilterOperator.IsGreaterThanOrEqualTo: return ">=";
                case FilterOperator.IsLessThan: return "<";
                case FilterOperator.IsLessThanOrEqualTo: return "<=";
                case FilterOperator.IsLike: return "like";
                case FilterOperator.IsNotContainedIn: return "non è contenuto in";
                case FilterOperator.IsNotEqualTo: return "<>";
                case FilterOperator.IsNotLike: return "not like";
                case FilterOperator.IsNotNull: return "non nullo";
                case FilterOperator.IsNull: return "nullo";
                case FilterOperator.None: return "Nessuno";
                case FilterOperator.NotContains: return "non contiene";
                case FilterOperator.StartsWith: return "inizia per";
                default: return "Nessuno";
            }
        }



        /// <summary>
        /// "A" gets four text comparisons, any other code seven comparisons ending with the range
        /// label "da". Tipo must not be null, since Equals is called on it.
        /// </summary>
        public static List<string> OperatoriFiltro(String Tipo) {
            List<string> ret = new List<string>();
            if (Tipo.Equals("A")) {
                ret.Add("=");
                ret.Add("<>");
                ret.Add("contiene");
                ret.Add("non contiene");
            }
            else {
                ret.Add("=");
                ret.Add("<");
                ret.Add("<=");
                ret.Add(">=");
                ret.Add(">");
                ret.Add("<>");
                ret.Add("da");
            }

            return ret;
        }

        /// <summary>
        /// Both OperatoriFiltro lists joined into one list of nine labels, with no type check.
        /// </summary>
        public static List<string> OperatoriAllFiltro() {
            return new List<String>() { "=", "<>", "contiene", "non contiene", "<", 
                "<=", ">=", ">", "da"};
        }

        /// <summary>
        /// Maps each TipoFiltro to its label. "S" gives no filter, equal and not-equal; "A" gives
        /// equal, not-equal and "contiene" for the like filter; every other code gets six
        /// comparisons plus AddWhereBetween as "da", with "D" also getting NessunFiltro and an
        /// empty label. Each branch adds every key once, so Dictionary.Add does not throw.
        /// </summary>
        public static Dictionary<TipoFiltro, String> Operatori(String Tipo) {
            Dictionary<TipoFiltro, String> dizOperatori = new Dictionary<TipoFiltro, String>();
            if (Tipo.Equals("S")) {
                dizOperatori.Add(TipoFiltro.NessunFiltro, "");
                dizOperatori.Add(TipoFiltro.AddWhereUguale, "=");
                dizOperatori.Add(TipoFiltro.AddWhereDiverso, "<>");
            }
            else if (Tipo.Equals("A")) {
                dizOperatori.Add(TipoFiltro.AddWhereUguale, "=");
                dizOperatori.Add(TipoFiltro.AddWhereDiverso, "<>");
                dizOperatori.Add(TipoFiltro.AddWhereLike, "contiene");
            }
            else {
                if (Tipo.Equals("D"))
                    dizOperatori.Add(TipoFiltro.NessunFiltro, "");

                dizOperatori.Add(TipoFiltro.AddWhereUguale, "=");
                dizOperatori.Add(TipoFiltro.AddWhereMinore, "<");
                dizOperatori.Add(TipoFiltro.AddWhereMinoreUguale, "<=");
                dizOperatori.Add(TipoFiltro.AddWhereMaggioreUguale, ">=");
                dizOperatori.Add(TipoFiltro.AddWhereMaggiore, ">");
                dizOperatori.Add(TipoFiltro.AddWhereDiverso, "<>");
                dizOperatori.Add(TipoFiltro.AddWhereBetween, "da");
            }
            return dizOperatori;
        }

        /// <summary>
        /// Converts the type's simple name, such as "Int32" or "String", into the DbType member of
        /// that name and assigns it to a fresh SqlParameter, which updates its SqlDbType:
        /// typeof(int) gives Int, typeof(string) gives NVarChar.
        /// </summary>
        public static System.Data.SqlDbType GetDBType(System.Type theType) {
            System.Data.SqlClient.SqlParameter p1;
            p1 = new System.Data.SqlClient.SqlParameter();
            System.ComponentModel.TypeConverter tc;
            tc = System.ComponentModel.TypeDescriptor.GetConverter(p1.DbType);
            if (tc.CanConvertFrom(theType)) {
                p1.DbType = (DbType)tc.ConvertFrom(theType.Name);
            }
            else {
                //Try brute force
                try {
                    // A name that is no DbType member, such as "Byte[]" for a byte array, throws
                    // here and is ignored, so the parameter's initial type is returned.
                    p1.DbType = (DbType)tc.ConvertFrom(theType.Name);
                }
                catch (Exception) {

                }
            }
            return p1.SqlDbType;
        }

        /// <summary>
        /// Unwraps Nullable, creates a default instance and lets a SqlParameter infer the type from
        /// that value, then GetDefault widens it: typeof(short?) becomes short, 0 infers SmallInt,
        /// and the result is Int. String is answered first because it has no parameterless
        /// constructor; any other type without one makes Activator.CreateInstance throw.
        /// </summary>
        public static System.Data.SqlDbType GetSqlType(Type type) {
            if (type == typeof(string))
                return System.Data.SqlDbType.NVarChar;

            if (type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>))
                type = Nullable.GetUnderlyingType(type);

            var p = new System.Data.SqlClient.SqlParameter("", Activator.CreateInstance(type));
            return GetDefault(p.SqlDbType);
        }

        /// <summary>
        /// Collapses the other date-time kinds to DateTime, SmallInt to Int and SmallMoney to
        /// Money; anything else passes through.
        /// </summary>
        static System.Data.SqlDbType GetDefault(System.Data.SqlDbType s) {
            switch (s) {
                case System.Data.SqlDbType.DateTime2:
                    return System.Data.SqlDbType.DateTime;
                case System.Data.SqlDbType.DateTimeOffset:
                    return System.Data.SqlDbType.DateTime;
                case System.Data.SqlDbType.SmallDateTime:
                    return System.Data.SqlDbType.DateTime;
                case System.Data.SqlDbType.SmallInt:
                    return System.Data.SqlDbType.Int;
                case System.Data.SqlDbType.SmallMoney:
                    return System.Data.SqlDbType.Money;
            }
            return s;
        }

        /// <summary>
        /// N for integers and Bit, V for Decimal, Float and the money types, D for dates and times,
        /// A for the rest, including Real and unmatched values. Example: int maps to Int and gives
        /// N, double to Float and gives V, float to Real and gives A.
        /// </summary>
        public static string SQLBusinessFileType(System.Data.DataColumn column) {
            switch (GetDBType(column.DataType)) {

                case System.Data.SqlDbType.BigInt:
                    return "N";
                case System.Data.SqlDbType.Binary:
                    return "A";
                case System.Data.SqlDbType.Bit:
                    return "N";
                case System.Data.SqlDbType.Char:
                    return "A";
                case System.Data.SqlDbType.Date:
                    return "D";
                case System.Data.SqlDbType.DateTime:
                    return "D";
                case System.Data.SqlDbType.DateTime2:
                    return "D";
                case System.Data.SqlDbType.DateTimeOffset:
                    return "D";
                case System.Data.SqlDbType.Decimal:
                    return "V";
                case System.Data.SqlDbType.Float:
                    return "V";
                case System.Data.SqlDbType.Image:
                    return "A";
                case System.Data.SqlDbType.Int:
                    return "N";
                case System.Data.SqlDbType.Money:
                    return "V";
                case System.Data.SqlDbType.NChar:
                    return "A";
                case System.Data.SqlDbType.NText:
                    return "A";
                case System.Data.SqlDbType.NVarChar:
                    return "A";
                case System.Data.SqlDbType.Real:
                    return "A";
                case System.Data.SqlDbType.SmallDateTime:
                    return "D";
                case System.Data.SqlDbType.SmallInt:
                    return "N";
                case System.Data.SqlDbType.SmallMoney:
                    return "V";
                case System.Data.SqlDbType.Structured:
                    return "A";
                case System.Data.SqlDbType.Text:
                    return "A";
                case System.Data.SqlDbType.Time:
                    return "D";
                case System.Data.SqlDbType.Timestamp:
                    return "A";
                case System.Data.SqlDbType.TinyInt:
                    return "N";
                case System.Data.SqlDbType.Udt:
                    return "A";
                case System.Data.SqlDbType.UniqueIdentifier:
                    return "A";
                case System.Data.SqlDbType.VarBinary:
                    return "A";
                case System.Data.SqlDbType.VarChar:
                    return "A";
                case System.Data.SqlDbType.Variant:
                    return "A";
                case System.Data.SqlDbType.Xml:
                    return "A";
                default:
                    return "A";
            }
        }

        /// <summary>
        /// "A" maps the LIKE patterns and equality to labels, "D" starts with an empty pair, and
        /// other codes get the comparisons with "between" shown as "da". The text labels "inizia"
        /// and "finisce" are not among those GetOperatore(string) lists, so it maps them to None.
        /// </summary>
        public static Dictionary<string, string> GetTipiFiltro(String Tipo) {
            Dictionary<string, string> dizTipidiFiltro = new Dictionary<string, string>();
            if (Tipo.Equals("A")) {
                dizTipidiFiltro.Add("%Like%", "contiene");
                dizTipidiFiltro.Add("Like%", "inizia");
                dizTipidiFiltro.Add("%Like", "finisce");
                dizTipidiFiltro.Add("%not like%", "non contiene");
                dizTipidiFiltro.Add("=", "=");
                dizTipidiFiltro.Add("<>", "<>");
            }
            else {
                if (Tipo.Equals("D"))
                    dizTipidiFiltro.Add("", "");

                dizTipidiFiltro.Add("=", "=");
                dizTipidiFiltro.Add("<", "<");
                dizTipidiFiltro.Add("<=", "<=");
                dizTipidiFiltro.Add(">=", ">=");
                dizTipidiFiltro.Add(">", ">");
                dizTipidiFiltro.Add("<>", "<>");
                dizTipidiFiltro.Add("between", "da");
            }
            return dizTipidiFiltro;
        }
    }
}
