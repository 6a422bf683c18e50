/*
 * Static helpers that turn loosely typed object values into dates, integers, booleans, decimals
 * and Guids, and format values as display strings. Most parsing methods first map null, or a value
 * whose ToString is empty, to a default (null, zero, false, true or Guid.Empty, depending on the
 * method). They then parse the value and replace any failure with a plain Exception carrying an
 * Italian message. The formatting methods instead catch failures and return an empty string. Date
 * parsing uses the it-IT culture, while number parsing and all formatting use the current culture.
 */
using System;

using System.Globalization;

public  class TnetConvert
{
    /// <summary>
    /// Parsing with it-IT reads the day before the month whatever the server culture is. Every
    /// parse error surfaces as the same generic Exception, and the original error is not attached.
    /// </summary>
    public static DateTime? ToDatetimeOrNull(object data) {
        if (data == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(data.ToString()))
        {
            return null;
        }

        try
        {
            return DateTime.Parse(Convert.ToString(data), new System.Globalization.CultureInfo("it-IT"));
        }
        catch {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }

    /// <summary>
    /// Strict form of ToDatetimeOrNull: null or empty input throws the same message as a parse
    /// failure, so the result is always a real DateTime.
    /// </summary>
    public static DateTime ToDatetime(object data)
    {
        if (data == null)
        {
            throw new Exception("Verificare i campi Data / Ora");
        }

        if (string.IsNullOrEmpty(data.ToString()))
        {
            throw new Exception("Verificare i campi Data / Ora");
        }

        try
        {
            return DateTime.Parse(Convert.ToString(data), new System.Globalization.CultureInfo("it-IT"));
        }
        catch
        {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }
    
    /// <summary>
    /// Appends a midnight time before parsing, so date-only text gives that date at 00:00.
    /// </summary>
    public static DateTime? ToDatetimeStringData(object data)
    {
        if (data == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(data.ToString()))
        {
            return null;
        }

        try
        {
            return DateTime.Parse(Convert.ToString(data) +" 00:00", new System.Globalization.CultureInfo("it-IT"));
        }
        catch
        {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }
    
    /// <summary>
    /// Prefixes a fixed date so that bare time text parses. The date part of the result is always
    /// that same day, and only the time of day varies.
    /// </summary>
    public static DateTime? ToDatetimeStringOra(object ora)
    {
        if (ora == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(Convert.ToString(ora)))
        {
            return null;
        }

        try
        {
            return DateTime.Parse("01/01/1900 " + ora.ToString(), new System.Globalization.CultureInfo("it-IT"));
        }
        catch
        {
            throw new Exception("Verificare i campi Data / Ora");
        }
    }

    /// <summary>
    /// Convert.ToDateTime passes DateTime values straight through and reads strings in the current
    /// culture. DBNull or unreadable input is caught and returns an empty string instead of
    /// throwing.
    /// </summary>
    public static string ToDataOraString(object data)
    {

        if (data == null)
        {
            return "";
        }

        try
        {
            return Convert.ToDateTime(data).ToShortDateString() +  " " + Convert.ToDateTime(data).ToShortTimeString();
        }
        catch
        {
            return "";
        }
    }
    
    /// <summary>
    /// Same empty-on-failure behaviour as ToDataOraString, but returns only the short date.
    /// </summary>
    public static string ToDataString(object data)
    {

        if (data == null)
        {
            return "";
        }

        try
        {
            DateTime d = Convert.ToDateTime(data);
            return d.ToShortDateString();
        }
        catch
        {
            return "";
        }
    }

    /// <summary>
    /// Same behaviour again, returning only the short time.
    /// </summary>
    public static string ToOraString(object data)
    {

        if (data == null)
        {
            return "";
        }

        try
        {
            DateTime d = Convert.ToDateTime(data);
            return d.ToShortTimeString();
        }
        catch
        {
            return "";
        }
    }

    /// <summary>
    /// The value is always converted through its string form, so text with a fractional part, or
    /// outside the Int32 range, raises the generic Exception. Empty input maps to 0, which callers
    /// cannot tell apart from a real zero.
    /// </summary>
    public static int ToInt32OrZero(object valore)
    {
        if (valore == null)
        {
            return 0;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return 0;
        }

        try
        {
            return Convert.ToInt32(valore.ToString());
        }
        catch
        {
            throw new Exception("Valore Numerico Intero non valido");
        }
    }

    /// <summary>
    /// Empty input gives null here, so a missing value stays distinct from zero. Invalid text still
    /// throws.
    /// </summary>
    public static int? ToInt32OrNull(object valore)
    {
        if (valore == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return null;
        }

        try
        {
            return Convert.ToInt32(valore.ToString());
        }
        catch
        {
            throw new Exception("Valore Numerico Intero non valido");
        }
    }

    /// <summary>
    /// Int16 form: text outside -32768 to 32767 overflows and is reported with the same integer
    /// message.
    /// </summary>
    public static short ToInt16OrZero(object valore)
    {
        if (valore == null)
        {
            return 0;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return 0;
        }

        try
        {
            return Convert.ToInt16(valore.ToString());
        }
        catch
        {
            throw new Exception("Valore Numerico Intero non valido");
        }
    }

    public static short? ToInt16OrNull(object valore)
    {
        if (valore == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return null;
        }

        try
        {
            return Convert.ToInt16(valore.ToString());
        }
        catch
        {
            throw new Exception("Valore Numerico Intero non valido");
        }
    }

    /// <summary>
    /// Convert.ToBoolean accepts "True" and "False" in any case, and numbers where non-zero means
    /// true. The string "1" throws. Only null or empty input falls back to false; ToBooleanOrTrue
    /// falls back to true and ToBooleanOrNull to null.
    /// </summary>
    public static bool ToBooleanOrFalse(object valore)
    {
        if (valore == null)
        {
            return false;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return false;
        }

        try
        {
            return Convert.ToBoolean(valore);
        }
        catch
        {
            throw new Exception("Valore Booleano non valido");
        }
    }

    public static bool ToBooleanOrTrue(object valore)
    {
        if (valore == null)
        {
            return true;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return true;
        }

        try
        {
            return Convert.ToBoolean(valore);
        }
        catch
        {
            throw new Exception("Valore Booleano non valido");
        }
    }

    public static bool? ToBooleanOrNull(object valore)
    {
        if (valore == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return null;
        }

        try
        {
            return Convert.ToBoolean(valore);
        }
        catch
        {
            throw new Exception("Valore Booleano non valido");
        }
    }

    /// <summary>
    /// If the text has no comma and exactly one dot, the dot becomes a comma before parsing in the
    /// current culture. For example, "12.5" becomes "12,5", which a comma-decimal culture reads as
    /// 12.5. Text with two dots, such as "1.234.567", is left for the culture to read.
    /// </summary>
    public static decimal? ToDecimalOrNull(object valore)
    {
        if (valore == null)
        {
            return null;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return null;
        }

        string s = valore.ToString();
        if (s.Split(',').Length == 1 && s.Split('.').Length == 2)
        {
            s = s.Replace('.', ',');
        }

        try
        {
            return Convert.ToDecimal(s);
        }
        catch
        {
            throw new Exception("Valore Decimale non valido");
        }
    }

    public static decimal ToDecimalOrZero(object valore)
    {
        if (valore == null)
        {
            return 0;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return 0;
        }


        string s = valore.ToString();
        // A single uppercase E marks exponent notation, such as 1E-05 from a small double. The
        // original object is converted, not the string, so the dot-to-comma rewrite is skipped,
        // and an error here is not replaced by the generic message.
        if (s.Split('E').Length == 2) {

            return Convert.ToDecimal(valore);
        }

        if (s.Split(',').Length == 1 && s.Split('.').Length == 2)
        {
            s = s.Replace('.', ',');
        }

        try
        {
            return Convert.ToDecimal(s);
        }
        catch
        {
            throw new Exception("Valore Decimale non valido");
        }
    }

    /// <summary>
    /// Null or empty input formats as zero. "N" uses the current culture's separators and its
    /// default number of decimals, and invalid input throws from ToDecimalOrZero.
    /// </summary>
    public static string ToMoneyString(object valore)
    {
        return TnetConvert.ToDecimalOrZero(valore).ToString("N");
    }

    /// <summary>
    /// There is no empty-string shortcut here: empty text fails in the Guid constructor and is
    /// reported with the Guid message.
    /// </summary>
    public static Guid ToGuid(object valore)
    {
        if (valore == null)
        {
            throw new Exception("Valore Guid non valido");
        }


        try
        {
            return new Guid(valore.ToString());
            
        }
        catch
        {
            throw new Exception("Valore Guid non valido");
        }
    }
    public static Guid ToGuidOrEmpty(object valore)
    {
        if (valore == null)
        {
            return Guid.Empty;
        }

        if (string.IsNullOrEmpty(valore.ToString()))
        {
            return Guid.Empty;
        }


        try
        {
            return new Guid(valore.ToString());

        }
        catch
        {
            throw new Exception("Valore Guid non valido");
        }
    }

    /// <summary>
    /// Anything Convert.ToBoolean cannot handle, such as DBNull or arbitrary text, gives an empty
    /// string instead of throwing.
    /// </summary>
    public static string ToSiNo(object valore)
    {
        if (valore == null)
        {
            return String.Empty;
        }

        try { 
            if (Convert.ToBoolean(valore))
            {
                return "Si";
            }

            return "No";
        } catch {}

        return "";
    }

    /// <summary>
    /// Only the exact strings "1" and "0" map to a value. null, "null", "true" and every other text
    /// give null, so the earlier null checks return the same result as the final fall-through.
    /// </summary>
    public static bool? ToBoolFromString(string formValue)
    {
        if (formValue == null)
            return null;


        if (formValue == "1")
            return true;

        if (formValue == "0")
            return false;

        if (formValue=="null")
            return null;

       

        return null;


    }
}
