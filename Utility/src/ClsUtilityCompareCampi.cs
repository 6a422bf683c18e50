/*
 * Checks whether a field's type and length on one side can be mapped onto a field on the other
 * side, and translates type names between database names, the system types returned by Tipo, and
 * SqlDbType values. The four Confronta methods each return true or false and put an Italian
 * message in the out parameter. Three of them pass database type names through
 * ConvertiTipoDbInTipoDiSistema, so that, for example, "int" and "bigint" land in the same group,
 * and they check length only for alphanumeric fields. The two GetSqlDbType methods map either a
 * system type code or a database type name to SqlDbType, with Variant for anything unknown.
 */
using System;
using System.Data;

namespace Utility
{
    public static class ClsUtilityCompareCampi
    {
        /// <summary>
        /// Passes when the two types are equal and the source length does not exceed the target
        /// length, or when the target is alphanumeric and long enough whatever the source type.
        /// Both lengths must be non-null, since a null on either side makes every comparison false.
        /// Example: a source of another type with length 5 into an alphanumeric target of length 10
        /// passes through the second test, while equal types with lengths 10 into 8 fail both.
        /// </summary>
        public static bool ConfrontaCampiTipo(string NomeCampo, string tipoCampoPartenza, int? lencampoPartenza,
            string tipoCampoArrivo, int? lencampoArrivo, out string error)
        {
            bool result = false;
            error = "";

            if (tipoCampoArrivo == tipoCampoPartenza)
            {
                if (lencampoPartenza <= lencampoArrivo && lencampoPartenza != null && lencampoArrivo != null)
                {
                    result = true;
                }
            }


            //tipo alfanumerico e lunghezza uguale o maggiore
            if (tipoCampoArrivo == Tipo.GetAlfanumerico())
            {
                // With equal alphanumeric types this repeats the first length test, so this block
                // only adds the cases where the source type differs.
                if (lencampoArrivo >= lencampoPartenza && lencampoPartenza != null && lencampoArrivo != null)
                {
                    result = true;
                }
            }

            // result is never set back to false, so either block succeeding is enough.
            if (!result)
            {
                error = "Per il campo: " + NomeCampo + " Associazione non corretta. Verificare tipi e lunghezza.";
            }
            return result;
        }

        /// <summary>
        /// Here tipoCampoBF is already a system type, and only the management-side database name is
        /// converted. An unrecognised name converts to an empty string, and the message then shows
        /// that value as the management type.
        /// </summary>
        public static bool ConfrontaCampi(string tipoCampoBF, short? lencampoBF, string tipoCampoGestionale, int? lencampoGestionale, out string MesError)
        {
            MesError = "";
            bool ret = true;
            string tipoTmp = ConvertiTipoDbInTipoDiSistema(tipoCampoGestionale);
            if (tipoTmp != tipoCampoBF)
            {
                MesError = "Tipo dati non concordi (Gestionale: " + tipoTmp + " <--> Business File: " + tipoCampoBF + ")";
                ret = false;
            }
            else if (tipoTmp == Tipo.GetAlfanumerico())
            {
                // A null length on either side makes this comparison false, so the check passes.
                // Example: management length 50 against Business File 40 fails, while 40 against
                // 50 passes.
                if (lencampoGestionale > lencampoBF)
                {
                    MesError = "Lunghezze dati non concordi (Gestionale: " + lencampoGestionale + " <--> Business File: " + lencampoBF + ")";
                    ret = false;
                }
            }
            return ret;
        }

        /// <summary>
        /// Compares the raw database names rather than system types, so "int" against "bigint"
        /// fails here but passes in ConfrontaCampiConTipoSistema. Both type names must be non-null,
        /// because ToLower on null throws NullReferenceException.
        /// </summary>
        public static bool ConfrontaCampiConTipoDB(string tipoCampoBF, short? lencampoBF, string tipoCampoGestionale, int? lencampoGestionale, out string MesError)
        {
            MesError = "";
            bool ret = true;
            // Only this pairing is relaxed: management varchar against Business File nvarchar, in
            // any casing. The reverse pairing is not made equal, and the next test is exact, so
            // "VARCHAR" against "nvarchar" still fails because tipoCampoBF becomes lowercase
            // "varchar".
            if (tipoCampoGestionale.ToLower() == "varchar" && tipoCampoBF.ToLower() == "nvarchar")
                tipoCampoBF = "varchar";
            if (tipoCampoGestionale != tipoCampoBF)
            {
                MesError = "Tipo dati non concordi";
                ret = false;
            }
            else if (ConvertiTipoDbInTipoDiSistema(tipoCampoGestionale) == Tipo.GetAlfanumerico())
            {
                if (lencampoGestionale > lencampoBF)
                {
                    MesError = "Lunghezze dati non concordi";
                    ret = false;
                }
            }
            return ret;
        }
        
        /// <summary>
        /// Converts both sides before comparing, so any two names in the same group match, such as
        /// "smallint" with "bigint" or "money" with "decimal". Length is checked only for the
        /// alphanumeric group: "nchar" 30 on the management side against "varchar" 20 fails because
        /// 30 &gt; 20.
        /// </summary>
        public static bool ConfrontaCampiConTipoSistema(string tipoCampoBF, short? lencampoBF, string tipoCampoGestionale, int? lencampoGestionale, out string MesError)
        {
            MesError = "";
            bool ret = true;
            string tipoTmp = ConvertiTipoDbInTipoDiSistema(tipoCampoGestionale);
            string tipoCampoBFSy = ConvertiTipoDbInTipoDiSistema(tipoCampoBF);
            if (tipoTmp != tipoCampoBFSy)
            {
                MesError = "Tipo dati non concordi";
                ret = false;
            }
            else if (tipoTmp == Tipo.GetAlfanumerico())
            {
                if (lencampoGestionale > lencampoBF)
                {
                    MesError = "Lunghezze dati non concordi";
                    ret = false;
                }
            }
            return ret;
        }

        /// <summary>
        /// Restituisce il tipo del sistema partendo dal tipo passato
        /// </summary>
        /// <param name="tipoDb"></param>
        public static string ConvertiTipoDbInTipoDiSistema(string tipoDb)
        {
            // Matching is exact and case-sensitive, with no trimming, so "INT" or " int" falls to
            // the default. A null tipoDb also reaches the default, because a switch on a null
            // string matches no case.
            switch (tipoDb)
            {
                case "bigint":
                    return Tipo.GetIntero();//N
                case "int":
                    return Tipo.GetIntero();
                case "smallint":
                    return Tipo.GetIntero();
                case "tinyint":
                    return Tipo.GetIntero();
                case "integer":
                    return Tipo.GetIntero();
                case "unsignedbigint":
                    return Tipo.GetIntero();
                case "unsignedint":
                    return Tipo.GetIntero();
                case "unsignedsmallint":
                    return Tipo.GetIntero();
                case "unsignedtinyint":

                    return Tipo.GetIntero();
                // uniqueidentifier is grouped with the text types.
                case "uniqueidentifier":
                    return Tipo.GetAlfanumerico();

                case "nvarchar":
                    return Tipo.GetAlfanumerico();//A
                case "nchar":
                    return Tipo.GetAlfanumerico();
                case "varchar":
                    return Tipo.GetAlfanumerico();
                case "varwchar":
                    return Tipo.GetAlfanumerico();
                case "wchar":
                    return Tipo.GetAlfanumerico();
                case "text":
                    return Tipo.GetAlfanumerico();
                case "char":
                    return Tipo.GetAlfanumerico();
                case "ntext":
                    return Tipo.GetAlfanumerico();

                case "datetime":
                    return Tipo.GetData();//D
                // timestamp is treated as a date type here.
                case "timestamp":
                    return Tipo.GetData();
                case "smalldatetime":
                    return Tipo.GetData();

                // decimal, numeric and the money types share one group with float and double.
                case "decimal":
                    return Tipo.GetVirgolaMobile();//V
                case "float":
                    return Tipo.GetVirgolaMobile();
                case "double":
                    return Tipo.GetVirgolaMobile();
                case "numeric":
                    return Tipo.GetVirgolaMobile();
                case "single":
                    return Tipo.GetVirgolaMobile();
                case "smallmoney":
                    return Tipo.GetVirgolaMobile();
                case "money":
                    return Tipo.GetVirgolaMobile();
                case "currency":
                    return Tipo.GetVirgolaMobile();
                case "varnumeric":
                    return Tipo.GetVirgolaMobile();



                // The Confronta methods then compare this empty result like any other type value.
                default:
                    return "";
            }
        }

        /// <summary>
        /// Restituisce il SqlDbType partendo dal tipo del sistema passato
        /// </summary>
        /// <param name="tipo"></param>
        public static SqlDbType GetSqlDbTypeFromTipoBF(string tipo)
        {
            // Trims and upper-cases first, so " a " gives NVarChar. A null tipo throws
            // NullReferenceException on Trim.
            switch (tipo.Trim().ToUpper())
            {
                case "D":
                    return SqlDbType.DateTime;

                case "V":
                    return SqlDbType.Float;

                case "N":
                    return SqlDbType.Int;

                case "A":
                    return SqlDbType.NVarChar;

                // An unknown code returns Variant instead of raising an error.
                default:
                    return SqlDbType.Variant;
            }
        }

        public static SqlDbType GetSqlDbType(string tipo)
        {
            // Covers fewer names than ConvertiTipoDbInTipoDiSistema: bigint, decimal and
            // smalldatetime, for example, return Variant. varbinary, which that converter does not
            // list, maps here to VarBinary.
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

                default:
                    return SqlDbType.Variant;
            }
        }
    }
}
