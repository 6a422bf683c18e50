/*
 * Maps SQL type names and filter operator words to what callers can check, and carries one
 * filter's settings as mutable properties. The two static helpers are independent of the instance
 * state. Both trim and lower-case their input before matching, so spacing and case do not matter,
 * but a null argument throws on Trim. The Tipo property ties a filter to the Tipo class, whose
 * letter codes decide how its values are formatted.
 */
using System;
using System.Data;

namespace Utility
{
    public class ClsFiltroGenerico
    {
        /// <summary>
        /// Matching is by exact name after normalisation, e.g. " NVarChar " becomes "nvarchar" and
        /// returns SqlDbType.NVarChar.
        /// </summary>
        public static SqlDbType GetSqlDbType(string tipo)
        {
            switch (tipo.Trim().ToLower())
            {
                case "datetime":
                    return SqlDbType.DateTime;

                case "float":
                    return SqlDbType.Float;

                case "int":
                    return SqlDbType.Int;

                case "nvarchar":
                    return SqlDbType.NVarChar;

                case "smallint":
                    return SqlDbType.SmallInt;

                case "text":
                    return SqlDbType.Text;

                case "varbinary":
                    return SqlDbType.VarBinary;

                case "nchar":
                    return SqlDbType.NChar;

                case "varchar":
                    return SqlDbType.VarChar;

                // Any name not listed, such as "bit" or "decimal", falls back to Variant rather
                // than throwing, so an unknown type is not reported to the caller.
                default:
                    return SqlDbType.Variant;
            }
        }

        private string expression;

        public string Expression
        {
            get { return expression; }
            set { expression = value; }
        }

        /// <summary>
        /// Holds a Tipo object (letter plus description), not a letter string; it stays null until
        /// set.
        /// </summary>
        private Tipo tipo;

        public Tipo Tipo
        {
            get { return tipo; }
            set { tipo = value; }
        }

        private string operatore;

        public string Operatore
        {
            get { return operatore; }
            set { operatore = value; }
        }

        private string nomeFiltro;

        public string NomeFiltro
        {
            get { return nomeFiltro; }
            set { nomeFiltro = value; }
        }

        /// <summary>
        /// Suffisso, Alias and CampoSelect start as empty strings, while the other string
        /// properties start as null and the ints as 0.
        /// </summary>
        private string suffisso = string.Empty;

        public string Suffisso
        {
            get { return suffisso; }
            set { suffisso = value; }
        }

        private string _alias = string.Empty;

        public string Alias
        {
            get { return _alias; }
            set { _alias = value; }
        }

        private string _campoSelect = string.Empty;

        public string CampoSelect
        {
            get { return _campoSelect; }
            set { _campoSelect = value; }
        }

        private string valore;

        public string Valore
        {
            get { return valore; }
            set { valore = value; }
        }

        private string valore2;

        public string Valore2
        {
            get { return valore2; }
            set { valore2 = value; }
        }

        private int codTabBase;

        public int CodTabBase
        {
            get { return codTabBase; }
            set { codTabBase = value; }
        }

        private int codCategoria;

        public int CodCategoria
        {
            get { return codCategoria; }
            set { codCategoria = value; }
        }

        private int progressivo;

        public int Progressivo
        {
            get { return progressivo; }
            set { progressivo = value; }
        }

        /// <summary>
        /// Returns true for exactly seven operators: "=", "contiene", "between", "&lt;=", "&lt;",
        /// "&gt;" and "&gt;=". For example, "Contiene " is trimmed and lowered to "contiene" and
        /// accepted.
        /// </summary>
        public static bool checkopertoreFiltro(string operatore)
        {
            operatore = operatore.Trim().ToLower();
            switch (operatore)
            {
                case "=":
                    return true;

                case "contiene":
                    return true;

                case "between":
                    return true;

                case "<=":
                    return true;

                case "<":
                    return true;

                case ">":
                    return true;

                case ">=":
                    return true;

                // Any other operator, including "<>" and an empty string, is rejected.
                default:
                    return false;
            }
        }
    }
}
