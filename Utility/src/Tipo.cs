/*
 * Describes a field data type by a one-letter code (A, N, D or V) and a description, and gathers
 * the static lookups built on that code: type lists, operator kinds, default values and lengths,
 * validation, allowed filter operators and the types of system fields. The instance method
 * GetFormatoParametroByOperatore turns a raw filter value into an SQL literal that fits the
 * instance's letter, and hands numeric values to FormattaNumero. Letter comparisons are
 * case-sensitive throughout, and lists and dictionaries are rebuilt on every call.
 */
using System;
using System.Collections.Generic;
using System.Globalization;

namespace Utility
{
    public class Tipo
    {
        public Tipo(string lettera, string descrizione)
        {
            this.lettera = lettera;
            this.descrizione = descrizione;
        }

        private string lettera;

        public string Lettera
        {
            get { return lettera; }
            set { lettera = value; }
        }

        private string descrizione;

        public string Descrizione
        {
            get { return descrizione; }
            set { descrizione = value; }
        }

        /// <summary>
        /// Returns new instances each time in the order A, N, D, V; the V entry is described as
        /// "Float".
        /// </summary>
        public static List<Tipo> GetTipoGeneric()
        {
            Tipo alfanumerico = new Tipo("A", "Alfanumerico");
            Tipo numerico = new Tipo("N", "Numerico");
            Tipo data = new Tipo("D", "Data");
            Tipo virgolaMobile = new Tipo("V", "Float");
            return new List<Tipo>() { alfanumerico, numerico, data, virgolaMobile };
        }

        /// <summary>
        /// Same four letters and order as GetTipoGeneric, differing only in the descriptions of N
        /// and V.
        /// </summary>
        public static List<Tipo> GetTipoGenericForAS()
        {
            Tipo alfanumerico = new Tipo("A", "Alfanumerico");
            Tipo numerico = new Tipo("N", "Numerico intero");
            Tipo data = new Tipo("D", "Data");
            Tipo virgolaMobile = new Tipo("V", "Numerico con virgola");
            return new List<Tipo>() { alfanumerico, numerico, data, virgolaMobile };
        }

        /// <summary>
        /// Translates a letter into the operator enum; V maps to TipoVirgolaMobile even though the
        /// enum has no V alias.
        /// </summary>
        public static Tipo.TipoOperatore GetTipoOperatoreByLettera(string strLettera)
        {
            switch (strLettera)
            {
                case "A":
                    return TipoOperatore.TipoStringa;
                case "N":
                    return TipoOperatore.TipoIntero;
                case "D":
                    return TipoOperatore.TipoData;
                case "V":
                    return TipoOperatore.TipoVirgolaMobile;
                // Any other letter, including null or a lower-case "a", is treated as an integer
                // type.
                default:
                    return TipoOperatore.TipoIntero;
            }
        }

        /// <summary>
        /// Returns a fresh Tipo whose descriptions match GetTipoGeneric, so two calls with the same
        /// letter give distinct objects.
        /// </summary>
        public static Tipo GetTipoGenericByLettera(string strLettera)
        {
            if (strLettera == "A")
            {
                return new Tipo("A", "Alfanumerico");
            }
            else if (strLettera == "N")
            {
                return new Tipo("N", "Numerico");
            }
            else if (strLettera == "D")
            {
                return new Tipo("D", "Data");
            }
            else if (strLettera == "V")
            {
                return new Tipo("V", "Float");
            }
            // Unknown or lower-case letters yield null, so callers must check the result before
            // using it.
            return null;
        }

        /// <summary>
        /// Validates by attempting the conversion for the letter and catching any exception.
        /// Because the Convert methods treat a null string as zero or DateTime.MinValue, a null
        /// value passes for N, D and V, while for A the ToString call on null throws and the result
        /// is false.
        /// </summary>
        public static bool ValidaDefaultTipo(string strLettera, string valore)
        {
            bool esito = false;
            if (strLettera == "A")
            {
                try
                {
                    string a = valore.ToString();

                    esito = true;
                }
                catch
                {
                    esito = false;
                }
            }
            else if (strLettera == "N")
            {
                try
                {
                    // Accepts only whole numbers in the Int32 range under the current culture,
                    // e.g. "12" passes while "12.5" and "3000000000" fail.
                    Convert.ToInt32(valore);

                    esito = true;
                }
                catch
                {
                    esito = false;
                }
            }
            else if (strLettera == "D")
            {
                try
                {
                    // Parsing uses the current culture, so "13/01/2024" passes under a day-first
                    // culture and fails under a month-first one.
                    Convert.ToDateTime(valore);

                    esito = true;
                }
                catch
                {
                    esito = false;
                }
            }
            else if (strLettera == "V")
            {
                try
                {
                    Convert.ToDouble(valore);

                    esito = true;
                }
                catch
                {
                    esito = false;
                }
            }
            else
            {
                // An unknown letter returns false directly and skips every conversion attempt.
                return false;
            }
            return esito;
        }

        /// <summary>
        /// Gives the value used when none is supplied: a single space for A, "0" for N and V, and a
        /// date string for D. Unknown letters give null.
        /// </summary>
        public static string GetValDefaultByTipo(string strLettera)
        {
            if (strLettera == "A")
            {
                return " ";
            }
            else if (strLettera == "N")
            {
                return "0";
            }
            else if (strLettera == "D")
            {
                // The literal is parsed and then re-formatted with the current culture, so the
                // returned text depends on the machine's culture settings.
                return Convert.ToDateTime("01/01/1900").ToShortDateString();
            }
            else if (strLettera == "V")
            {
                return "0";
            }
            return null;
        }

        /// <summary>
        /// Returns the length as text: "100" for A, "9" for N, "10" for D, "0" for V, and null for
        /// any other letter.
        /// </summary>
        public static string GetLunghezzaDefaultByTipo(Tipo t)
        {
            if (t.Lettera == "A")
            {
                return "100";
            }
            else if (t.Lettera == "N")
            {
                return "9";
            }
            else if (t.Lettera == "D")
            {
                return "10";
            }
            else if (t.Lettera == "V")
            {
                return "0";
            }
            return null;
        }

        /// <summary>
        /// Same value as GetDefaultLunghezza, returned as a string instead of a short.
        /// </summary>
        public static string GetDefaultLunghezzaVarchar()
        {
            return "100";
        }

        public static short GetDefaultLunghezza()
        {
            return 100;
        }

        public enum TipoOperatore
        {
            TipoStringa = 0,
            TipoData = 1,
            TipoIntero = 2,
            TipoVirgolaMobile = 3,
            TipoBooleano = 4,
            A = TipoStringa, Stringa = TipoStringa, D = TipoData, Data = TipoData, N = TipoIntero, Intero = TipoIntero, Decimal = TipoVirgolaMobile, B = TipoBooleano,
            I
        }
        #region validazioni

        /// <summary>
        /// Accepts only the four upper-case letters; a null argument throws because Equals is
        /// called on it.
        /// </summary>
        public static bool IsTipoValido(string strLettera)
        {
            if (strLettera.Equals("A") || strLettera.Equals("N") || strLettera.Equals("D") || strLettera.Equals("V"))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Text listing the same four letters that IsTipoValido accepts, for use in messages.
        /// </summary>
        public static string ValoriAmmessi()
        {
            return "A - N - D - V";
        }
        #endregion validazioni

        #region funzioni utility
        /// <summary>
        /// Builds the text of one SQL value according to this instance's letter. For A, the value
        /// is quoted and embedded quotes are doubled. For D, a date becomes a CONVERT expression.
        /// For N, the value goes to FormattaNumero. For V, the number is rewritten in invariant
        /// form. Any other letter gets quotes with doubled inner quotes. Finally, a value that is
        /// exactly '_' becomes '[_]'.
        /// </summary>
        public string GetFormatoParametroByOperatore(string strParam)
        {
            switch (this.Lettera)
            {
                case "A":
                    //Sostituisco '' con ' e poi ' con '' in maniera tale che le query di like o il parametro passato non sia bucabile con la injection

                    if (strParam != null)
                    {
                        // First collapsing '' to ' keeps already-doubled quotes from being doubled
                        // twice: "O''Brien" becomes "O'Brien" and then "O''Brien", and the wrapped
                        // result is "'O''Brien'".
                        strParam = strParam.Replace("''", "'");
                        strParam = strParam.Replace("'", "''");
                    }
                    // A null value is still wrapped, giving the two-character literal ''.
                    strParam = "'" + strParam + "'";
                    break;

                case "D":
                    if (!string.IsNullOrEmpty(strParam))
                    {
                        // The date is parsed under the current culture and re-emitted as
                        // yyyy-MM-dd. For example, "05/03/2024" under a day-first culture becomes
                        // CONVERT(DATETIME, '2024-03-05'). Null or empty values are left
                        // unchanged, and text that is not a date throws FormatException.
                        strParam = Convert.ToDateTime(strParam).ToString("yyyy-MM-dd");
                        strParam = "CONVERT(DATETIME, '" + strParam + "')";
                    }
                    break;

                case "N":
                    strParam = FormattaNumero(strParam);
                    break;

                case "V":
                    decimal numero;
                    // Parses with the current culture and prints with the invariant one. Under a
                    // comma-decimal culture, "3,5" becomes "3.5". A value that does not parse goes
                    // to FormattaNumero.
                    strParam = decimal.TryParse(strParam, NumberStyles.Float, CultureInfo.CurrentCulture, out numero) ? numero.ToString(CultureInfo.InvariantCulture) : FormattaNumero(strParam);
                    break;

                default:
                    // The same quoting as A but without the initial collapse of '' to ', so an
                    // already-doubled quote is doubled again.
                    strParam = "'" + (strParam == null ? null : strParam.Replace("'", "''")) + "'";
                    break;
            }
            // The '_' wildcard replacement only affects a literal that is exactly '_'. For
            // example, A with "_" becomes "'_'" and then "'[_]'", while "a_b" is not changed.
            if (!string.IsNullOrEmpty(strParam))
                strParam = strParam.Replace("'_'", "'[_]'");

            return strParam;
        }

        // un valore che non e' un numero viene passato come stringa protetta, mai come testo SQL libero
        private static string FormattaNumero(string strParam)
        {
            // Null, empty, or text that parses as a decimal under either the current or the
            // invariant culture is returned unchanged, e.g. "12" or "1.5".
            decimal numero;
            if (string.IsNullOrEmpty(strParam)
                || decimal.TryParse(strParam, NumberStyles.Float, CultureInfo.CurrentCulture, out numero)
                || decimal.TryParse(strParam, NumberStyles.Float, CultureInfo.InvariantCulture, out numero))
                return strParam;

            // Anything else is quoted with inner quotes doubled, e.g. "l'x" becomes "'l''x'".
            return "'" + strParam.Replace("'", "''") + "'";
        }

        /// <summary>
        /// These four getters return the letter codes, so callers such as GetTipoCampoSistema need
        /// no literals.
        /// </summary>
        public static string GetIntero()
        {
            return "N";
        }

        public static string GetAlfanumerico()
        {
            return "A";
        }

        public static string GetVirgolaMobile()
        {
            return "V";
        }

        public static string GetData()
        {
            return "D";
        }
        #endregion
        #region dictionary filtri

        /// <summary>
        /// Each getter builds a new dictionary on every access, and each key equals its value.
        /// </summary>
        public static Dictionary<string, string> operatoreFiltroAlfanumericoBase
        {
            get
            {
                Dictionary<string, string> operatoreFiltro = new Dictionary<string, string>();
                operatoreFiltro.Add("=", "=");
                operatoreFiltro.Add("contiene", "contiene");
                operatoreFiltro.Add("inizia per", "inizia per");
                return operatoreFiltro;
            }
        }

        public static Dictionary<string, string> operatoreFiltroAlfanumerico
        {
            get
            {
                Dictionary<string, string> operatoreFiltro = new Dictionary<string, string>();
                operatoreFiltro.Add("=", "=");
                operatoreFiltro.Add("<>", "<>");
                operatoreFiltro.Add("contiene", "contiene");
                operatoreFiltro.Add("non contiene", "non contiene");
                // The empty key is one of the allowed entries here, as it is in the numeric and
                // date sets.
                operatoreFiltro.Add("", "");
                return operatoreFiltro;
            }
        }

        /// <summary>
        /// The numeric and date sets contain the same eight keys in the same order.
        /// </summary>
        public static Dictionary<string, string> operatoreFiltroNumerico
        {
            get
            {
                Dictionary<string, string> operatoreFiltro = new Dictionary<string, string>();
                operatoreFiltro.Add("", "");
                operatoreFiltro.Add("=", "=");
                operatoreFiltro.Add("<", "<");
                operatoreFiltro.Add("<=", "<=");
                operatoreFiltro.Add(">=", ">=");
                operatoreFiltro.Add(">", ">");
                operatoreFiltro.Add("<>", "<>");
                operatoreFiltro.Add("da", "da");
                return operatoreFiltro;
            }
        }

        public static Dictionary<string, string> operatoreFiltroData
        {
            get
            {
                Dictionary<string, string> operatoreFiltro = new Dictionary<string, string>();
                operatoreFiltro.Add("", "");
                operatoreFiltro.Add("=", "=");
                operatoreFiltro.Add("<", "<");
                operatoreFiltro.Add("<=", "<=");
                operatoreFiltro.Add(">=", ">=");
                operatoreFiltro.Add(">", ">");
                operatoreFiltro.Add("<>", "<>");
                operatoreFiltro.Add("da", "da");
                return operatoreFiltro;
            }
        }
        #endregion

        #region SISTEMA

        /// <summary>
        /// Lists system field names with keys equal to values; a duplicate name would make Add
        /// throw when the property is read.
        /// </summary>
        public static Dictionary<string, string> CampiSistema
        {
            get
            {
                Dictionary<string, string> CampiSistema = new Dictionary<string, string>();
                CampiSistema.Add("IdCampo", "IdCampo");
                CampiSistema.Add("OperatoreCreatore", "OperatoreCreatore");
                CampiSistema.Add("DataCreazione", "DataCreazione");
                CampiSistema.Add("OperatoreUltimaModifica", "OperatoreUltimaModifica");
                CampiSistema.Add("DataUltimaModifica", "DataUltimaModifica");
                CampiSistema.Add("BarcodeNTSP", "BarcodeNTSP");

                CampiSistema.Add("NomeFileOriginale", "NomeFileOriginale");
                CampiSistema.Add("ID stato doceasy", "ID stato doceasy");
                CampiSistema.Add("ID email", "ID email");
                CampiSistema.Add("UtenteFileEstratto", "UtenteFileEstratto");

                CampiSistema.Add("Tipo Protocollo", "Tipo Protocollo");
                CampiSistema.Add("Serie Protocollo", "Serie Protocollo");
                CampiSistema.Add("Numero Protocollo", "Numero Protocollo");

                return CampiSistema;
            }
        }

        /// <summary>
        /// Matches the exact field name, case included, and returns the letter of its type.
        /// Revision and display-mode names are handled even though they are absent from
        /// CampiSistema.
        /// </summary>
        public static string GetTipoCampoSistema(string nomeCampoSistema)
        {
            string sTipoDB = "";
            switch (nomeCampoSistema)
            {
                case "ModalitaVisualizzazione":
                    sTipoDB = GetIntero();
                    break;

                case "IdCampo":
                    sTipoDB = GetIntero();
                    break;

                case "Ultima Revisione":
                    sTipoDB = GetIntero();
                    break;

                case "Padre Revisione":
                    sTipoDB = GetIntero();
                    break;

                case "Numero Revisione":
                    sTipoDB = GetIntero();
                    break;

                case "DataCreazione":
                    sTipoDB = GetData();
                    break;

                case "OperatoreUltimaModifica":
                    sTipoDB = GetAlfanumerico();
                    break;

                case "DataUltimaModifica":
                    sTipoDB = GetData();
                    break;

                // Any name not listed returns "A", including CampiSistema entries such as
                // "BarcodeNTSP" and "OperatoreCreatore".
                default:
                    sTipoDB = GetAlfanumerico();
                    break;
            }
            return sTipoDB;
        }

        #endregion SISTEMA
    }
}
