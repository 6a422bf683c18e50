/*
 * Copies the class's backing fields into a SqlCommand as named SQL Server parameters, one per
 * field, so any statement text that uses these @-names can read them. Every field goes through the
 * same three steps: pick DBNull.Value when the field is null and the field itself otherwise, pin
 * the SqlDbType, then append the parameter to cmd.Parameters. Only instance fields are read and
 * only the command's parameter collection is written. The caller creates the command, sets its
 * text at any point before execution, and executes it after this returns.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public partial class tabanaz : EntityGeneric
    {
        /// <summary>
        /// Appends to cmd.Parameters without clearing it first, so a second call on the same
        /// command adds every name a second time. SqlClient binds parameters by name, so the order
        /// of the blocks below only sets their order inside the collection, not which value reaches
        /// which placeholder. A null cmd throws NullReferenceException at the first cmd.Parameters
        /// access, after one parameter object has been built but before any has been added.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter pcoditt;
            // Only null maps to a database NULL. ADO.NET treats a parameter whose Value is a CLR
            // null as not supplied, so DBNull.Value is what sends an explicit NULL.
            if (_codditt == null)
            {
                pcoditt = new SqlParameter("@codditt", DBNull.Value);
            }
            else
            {
                // The local is called pcoditt while the SQL name is @codditt. Only the string
                // passed to the constructor has to match the statement text.
                pcoditt = new SqlParameter("@codditt", _codditt);
            }
            // Assigning SqlDbType after construction overrides the type the constructor inferred.
            // A .NET string would infer NVarChar and DBNull.Value carries no useful type, so both
            // branches end up as non-Unicode varchar.
            pcoditt.SqlDbType = SqlDbType.VarChar;
            // Size is never set, so SqlClient sizes each varchar from the value it carries. For
            // example, "ABC" is declared with length 3, and a longer string gets a longer
            // declaration.
            cmd.Parameters.Add(pcoditt);

            SqlParameter ptb_codanaz;
            // The null test is the only check. An empty string, a zero or a blank date value still
            // goes out as a real value, not as NULL.
            if (_tb_codanaz == null)
            {
                ptb_codanaz = new SqlParameter("@tb_codanaz", DBNull.Value);
            }
            else
            {
                ptb_codanaz = new SqlParameter("@tb_codanaz", _tb_codanaz);
            }
            // SmallInt accepts -32,768 to 32,767. A field holding 120 is sent unchanged, while
            // 40,000 cannot be coerced, and that failure surfaces when the command executes, not
            // in this method.
            ptb_codanaz.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_codanaz);

            SqlParameter ptb_azrags1;
            // @tb_azrags1 and @tb_azrags2 are decided separately, so one can be NULL while the
            // other carries a string in the same command.
            if (_tb_azrags1 == null)
            {
                ptb_azrags1 = new SqlParameter("@tb_azrags1", DBNull.Value);
            }
            else
            {
                ptb_azrags1 = new SqlParameter("@tb_azrags1", _tb_azrags1);
            }
            // The string is converted to single-byte varchar. Characters with no equivalent in the
            // target code page are replaced during that conversion, so such text does not
            // round-trip unchanged.
            ptb_azrags1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azrags1);

            SqlParameter ptb_azrags2;
            if (_tb_azrags2 == null)
            {
                ptb_azrags2 = new SqlParameter("@tb_azrags2", DBNull.Value);
            }
            else
            {
                ptb_azrags2 = new SqlParameter("@tb_azrags2", _tb_azrags2);
            }
            // Same varchar pinning as @tb_azrags1. Leading and trailing spaces are sent as they
            // are, because nothing here trims the value.
            ptb_azrags2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azrags2);

            SqlParameter ptb_azindir;
            // A null field gives a typed varchar NULL, because SqlDbType is pinned below whichever
            // branch ran.
            if (_tb_azindir == null)
            {
                ptb_azindir = new SqlParameter("@tb_azindir", DBNull.Value);
            }
            else
            {
                ptb_azindir = new SqlParameter("@tb_azindir", _tb_azindir);
            }
            ptb_azindir.SqlDbType = SqlDbType.VarChar;
            // No length check happens here. A string longer than the column it ends up in is
            // rejected or truncated by the server according to the statement and its settings, not
            // by this code.
            cmd.Parameters.Add(ptb_azindir);

            SqlParameter ptb_azcap;
            if (_tb_azcap == null)
            {
                ptb_azcap = new SqlParameter("@tb_azcap", DBNull.Value);
            }
            else
            {
                ptb_azcap = new SqlParameter("@tb_azcap", _tb_azcap);
            }
            // Kept as varchar rather than a number, so a value such as "00100" keeps its leading
            // zeros on the way to the server.
            ptb_azcap.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcap);

            SqlParameter ptb_azcitta;
            if (_tb_azcitta == null)
            {
                ptb_azcitta = new SqlParameter("@tb_azcitta", DBNull.Value);
            }
            else
            {
                ptb_azcitta = new SqlParameter("@tb_azcitta", _tb_azcitta);
            }
            // Same null-to-DBNull pattern. The parameter object is freshly created for each call,
            // so the values of one call never leak into another command.
            ptb_azcitta.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcitta);

            SqlParameter ptb_azprov;
            if (_tb_azprov == null)
            {
                ptb_azprov = new SqlParameter("@tb_azprov", DBNull.Value);
            }
            else
            {
                ptb_azprov = new SqlParameter("@tb_azprov", _tb_azprov);
            }
            // A value of "" is sent as an empty varchar, which SQL comparisons treat differently
            // from the NULL sent for a null field.
            ptb_azprov.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azprov);

            SqlParameter ptb_azcodf;
            if (_tb_azcodf == null)
            {
                ptb_azcodf = new SqlParameter("@tb_azcodf", DBNull.Value);
            }
            else
            {
                ptb_azcodf = new SqlParameter("@tb_azcodf", _tb_azcodf);
            }
            // Like the other varchar blocks, the inferred size follows the value. For example, a
            // 16-character string is declared with length 16.
            ptb_azcodf.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodf);

            SqlParameter ptb_azpiva;
            if (_tb_azpiva == null)
            {
                ptb_azpiva = new SqlParameter("@tb_azpiva", DBNull.Value);
            }
            else
            {
                ptb_azpiva = new SqlParameter("@tb_azpiva", _tb_azpiva);
            }
            // Sent as varchar, so any formatting inside the string, such as spaces or a prefix,
            // reaches the server unchanged.
            ptb_azpiva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azpiva);

            SqlParameter ptb_mascli_1;
            // The ten @tb_mascli_N blocks differ only in their suffix. Each one reads its own
            // field, so changing one leaves the others untouched.
            if (_tb_mascli_1 == null)
            {
                ptb_mascli_1 = new SqlParameter("@tb_mascli_1", DBNull.Value);
            }
            else
            {
                ptb_mascli_1 = new SqlParameter("@tb_mascli_1", _tb_mascli_1);
            }
            // Int accepts -2,147,483,648 to 2,147,483,647. For example, 150,000 fits here although
            // it would overflow the SmallInt parameters.
            ptb_mascli_1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_1);

            SqlParameter ptb_mascli_2;
            if (_tb_mascli_2 == null)
            {
                ptb_mascli_2 = new SqlParameter("@tb_mascli_2", DBNull.Value);
            }
            else
            {
                ptb_mascli_2 = new SqlParameter("@tb_mascli_2", _tb_mascli_2);
            }
            // Same Int pinning as @tb_mascli_1. A null field becomes an int NULL, not 0.
            ptb_mascli_2.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_2);

            SqlParameter ptb_mascli_3;
            if (_tb_mascli_3 == null)
            {
                ptb_mascli_3 = new SqlParameter("@tb_mascli_3", DBNull.Value);
            }
            else
            {
                ptb_mascli_3 = new SqlParameter("@tb_mascli_3", _tb_mascli_3);
            }
            // Int pinning means the value must be convertible to a 32-bit integer when the command
            // runs, and the coercion happens at execution.
            ptb_mascli_3.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_3);

            SqlParameter ptb_mascli_4;
            if (_tb_mascli_4 == null)
            {
                ptb_mascli_4 = new SqlParameter("@tb_mascli_4", DBNull.Value);
            }
            else
            {
                ptb_mascli_4 = new SqlParameter("@tb_mascli_4", _tb_mascli_4);
            }
            // Each numbered parameter is its own SqlParameter instance. Reusing one instance
            // across two names would fail, because a parameter can belong to only one collection.
            ptb_mascli_4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_4);

            SqlParameter ptb_mascli_5;
            if (_tb_mascli_5 == null)
            {
                ptb_mascli_5 = new SqlParameter("@tb_mascli_5", DBNull.Value);
            }
            else
            {
                ptb_mascli_5 = new SqlParameter("@tb_mascli_5", _tb_mascli_5);
            }
            // Same Int handling. The value 0 is sent as the number 0; only a null field becomes
            // NULL.
            ptb_mascli_5.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_5);

            SqlParameter ptb_mascli_6;
            if (_tb_mascli_6 == null)
            {
                ptb_mascli_6 = new SqlParameter("@tb_mascli_6", DBNull.Value);
            }
            else
            {
                ptb_mascli_6 = new SqlParameter("@tb_mascli_6", _tb_mascli_6);
            }
            // A negative number such as -5 passes through unchanged, because nothing here checks
            // ranges beyond what the Int type enforces.
            ptb_mascli_6.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_6);

            SqlParameter ptb_mascli_7;
            if (_tb_mascli_7 == null)
            {
                ptb_mascli_7 = new SqlParameter("@tb_mascli_7", DBNull.Value);
            }
            else
            {
                ptb_mascli_7 = new SqlParameter("@tb_mascli_7", _tb_mascli_7);
            }
            // The suffix in "@tb_mascli_7" must match the field _tb_mascli_7. Swapping two
            // suffixes would silently exchange values without raising any error.
            ptb_mascli_7.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_7);

            SqlParameter ptb_mascli_8;
            if (_tb_mascli_8 == null)
            {
                ptb_mascli_8 = new SqlParameter("@tb_mascli_8", DBNull.Value);
            }
            else
            {
                ptb_mascli_8 = new SqlParameter("@tb_mascli_8", _tb_mascli_8);
            }
            // Same Int handling as the other @tb_mascli_N parameters.
            ptb_mascli_8.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_8);

            SqlParameter ptb_mascli_9;
            if (_tb_mascli_9 == null)
            {
                ptb_mascli_9 = new SqlParameter("@tb_mascli_9", DBNull.Value);
            }
            else
            {
                ptb_mascli_9 = new SqlParameter("@tb_mascli_9", _tb_mascli_9);
            }
            // Int pinning also fixes the declared type of the NULL, so a statement comparing this
            // parameter sees an int NULL.
            ptb_mascli_9.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_9);

            SqlParameter ptb_mascli_10;
            if (_tb_mascli_10 == null)
            {
                ptb_mascli_10 = new SqlParameter("@tb_mascli_10", DBNull.Value);
            }
            else
            {
                ptb_mascli_10 = new SqlParameter("@tb_mascli_10", _tb_mascli_10);
            }
            // Last of the ten @tb_mascli_N parameters. Adding an eleventh would need its own
            // field, its own block and the matching name in the statement text.
            ptb_mascli_10.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_mascli_10);

            SqlParameter ptb_masfor_1;
            // The ten @tb_masfor_N blocks mirror the @tb_mascli_N series: same Int type and same
            // null rule, each reading its own field.
            if (_tb_masfor_1 == null)
            {
                ptb_masfor_1 = new SqlParameter("@tb_masfor_1", DBNull.Value);
            }
            else
            {
                ptb_masfor_1 = new SqlParameter("@tb_masfor_1", _tb_masfor_1);
            }
            // Int range applies. For example, 2,147,483,647 is the largest value that can be sent.
            ptb_masfor_1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_1);

            SqlParameter ptb_masfor_2;
            if (_tb_masfor_2 == null)
            {
                ptb_masfor_2 = new SqlParameter("@tb_masfor_2", DBNull.Value);
            }
            else
            {
                ptb_masfor_2 = new SqlParameter("@tb_masfor_2", _tb_masfor_2);
            }
            // Same Int handling as @tb_masfor_1.
            ptb_masfor_2.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_2);

            SqlParameter ptb_masfor_3;
            if (_tb_masfor_3 == null)
            {
                ptb_masfor_3 = new SqlParameter("@tb_masfor_3", DBNull.Value);
            }
            else
            {
                ptb_masfor_3 = new SqlParameter("@tb_masfor_3", _tb_masfor_3);
            }
            // A null here and a value in @tb_masfor_2 can coexist, because each parameter's null
            // test uses only its own field.
            ptb_masfor_3.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_3);

            SqlParameter ptb_masfor_4;
            if (_tb_masfor_4 == null)
            {
                ptb_masfor_4 = new SqlParameter("@tb_masfor_4", DBNull.Value);
            }
            else
            {
                ptb_masfor_4 = new SqlParameter("@tb_masfor_4", _tb_masfor_4);
            }
            // Same Int pinning. The server receives a 4-byte integer whatever numeric type the
            // field has, provided the value fits.
            ptb_masfor_4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_4);

            SqlParameter ptb_masfor_5;
            if (_tb_masfor_5 == null)
            {
                ptb_masfor_5 = new SqlParameter("@tb_masfor_5", DBNull.Value);
            }
            else
            {
                ptb_masfor_5 = new SqlParameter("@tb_masfor_5", _tb_masfor_5);
            }
            // Same pattern. Adding the parameter ties it to this cmd's collection, where it stays
            // after the command executes.
            ptb_masfor_5.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_5);

            SqlParameter ptb_masfor_6;
            if (_tb_masfor_6 == null)
            {
                ptb_masfor_6 = new SqlParameter("@tb_masfor_6", DBNull.Value);
            }
            else
            {
                ptb_masfor_6 = new SqlParameter("@tb_masfor_6", _tb_masfor_6);
            }
            // Same Int handling as the neighbouring @tb_masfor_N parameters.
            ptb_masfor_6.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_6);

            SqlParameter ptb_masfor_7;
            if (_tb_masfor_7 == null)
            {
                ptb_masfor_7 = new SqlParameter("@tb_masfor_7", DBNull.Value);
            }
            else
            {
                ptb_masfor_7 = new SqlParameter("@tb_masfor_7", _tb_masfor_7);
            }
            // A value such as 1,000,000 fits the Int range and is sent exactly, with no rounding.
            ptb_masfor_7.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_7);

            SqlParameter ptb_masfor_8;
            if (_tb_masfor_8 == null)
            {
                ptb_masfor_8 = new SqlParameter("@tb_masfor_8", DBNull.Value);
            }
            else
            {
                ptb_masfor_8 = new SqlParameter("@tb_masfor_8", _tb_masfor_8);
            }
            // Same Int handling. The parameter name string is copied here, so a typo in it would
            // show up only when the statement text references the correct name.
            ptb_masfor_8.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_8);

            SqlParameter ptb_masfor_9;
            if (_tb_masfor_9 == null)
            {
                ptb_masfor_9 = new SqlParameter("@tb_masfor_9", DBNull.Value);
            }
            else
            {
                ptb_masfor_9 = new SqlParameter("@tb_masfor_9", _tb_masfor_9);
            }
            // Same Int handling. Only the null test decides between NULL and the field's value.
            ptb_masfor_9.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_9);

            SqlParameter ptb_masfor_10;
            if (_tb_masfor_10 == null)
            {
                ptb_masfor_10 = new SqlParameter("@tb_masfor_10", DBNull.Value);
            }
            else
            {
                ptb_masfor_10 = new SqlParameter("@tb_masfor_10", _tb_masfor_10);
            }
            // Closes the @tb_masfor_N series. Its type matches all nine before it.
            ptb_masfor_10.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_masfor_10);

            SqlParameter ptb_mesech;
            // Pinned to SmallInt like @tb_codanaz, not Int like the numbered series above.
            if (_tb_mesech == null)
            {
                ptb_mesech = new SqlParameter("@tb_mesech", DBNull.Value);
            }
            else
            {
                ptb_mesech = new SqlParameter("@tb_mesech", _tb_mesech);
            }
            // SmallInt range applies. For example, 12 fits easily, while 70,000 makes the command
            // fail at execution.
            ptb_mesech.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_mesech);

            SqlParameter ptb_crediva;
            // A null field gives a decimal NULL rather than 0, so a statement doing arithmetic on
            // it gets NULL back.
            if (_tb_crediva == null)
            {
                ptb_crediva = new SqlParameter("@tb_crediva", DBNull.Value);
            }
            else
            {
                ptb_crediva = new SqlParameter("@tb_crediva", _tb_crediva);
            }
            // No Precision or Scale is set, so SqlClient derives them from each value. For
            // example, 1234.50m goes out with precision 6 and scale 2, and the target column's own
            // scale then governs rounding on storage.
            ptb_crediva.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_crediva);

            SqlParameter ptb_uffiva;
            if (_tb_uffiva == null)
            {
                ptb_uffiva = new SqlParameter("@tb_uffiva", DBNull.Value);
            }
            else
            {
                ptb_uffiva = new SqlParameter("@tb_uffiva", _tb_uffiva);
            }
            // Varchar again, with the size inferred from the value as for @codditt.
            ptb_uffiva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_uffiva);

            SqlParameter ptb_escomp;
            if (_tb_escomp == null)
            {
                ptb_escomp = new SqlParameter("@tb_escomp", DBNull.Value);
            }
            else
            {
                ptb_escomp = new SqlParameter("@tb_escomp", _tb_escomp);
            }
            // SmallInt. For example, -1 is sent as -1; nothing here treats negative values
            // specially.
            ptb_escomp.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_escomp);

            SqlParameter ptb_codatt;
            if (_tb_codatt == null)
            {
                ptb_codatt = new SqlParameter("@tb_codatt", DBNull.Value);
            }
            else
            {
                ptb_codatt = new SqlParameter("@tb_codatt", _tb_codatt);
            }
            // Same SmallInt handling as @tb_escomp. The two parameters are filled from different
            // fields.
            ptb_codatt.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_codatt);

            SqlParameter ptb_mentri;
            if (_tb_mentri == null)
            {
                ptb_mentri = new SqlParameter("@tb_mentri", DBNull.Value);
            }
            else
            {
                ptb_mentri = new SqlParameter("@tb_mentri", _tb_mentri);
            }
            // Varchar, so the value is sent as text even if it holds only digits.
            ptb_mentri.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_mentri);

            SqlParameter ptb_dtulliq;
            // A null date becomes a datetime NULL. DateTime.MinValue is not null, so it takes the
            // else branch and is sent as a value.
            if (_tb_dtulliq == null)
            {
                ptb_dtulliq = new SqlParameter("@tb_dtulliq", DBNull.Value);
            }
            else
            {
                ptb_dtulliq = new SqlParameter("@tb_dtulliq", _tb_dtulliq);
            }
            // SQL datetime covers a much shorter span than .NET DateTime, so DateTime.MinValue
            // cannot be converted and execution fails. Only a null field safely becomes NULL.
            ptb_dtulliq.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulliq);

            SqlParameter ptb_plafond;
            if (_tb_plafond == null)
            {
                ptb_plafond = new SqlParameter("@tb_plafond", DBNull.Value);
            }
            else
            {
                ptb_plafond = new SqlParameter("@tb_plafond", _tb_plafond);
            }
            // Decimal with precision and scale taken from the value, as for @tb_crediva. For
            // example, 5000m is precision 4 and scale 0.
            ptb_plafond.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_plafond);

            SqlParameter ptb_ventil;
            if (_tb_ventil == null)
            {
                ptb_ventil = new SqlParameter("@tb_ventil", DBNull.Value);
            }
            else
            {
                ptb_ventil = new SqlParameter("@tb_ventil", _tb_ventil);
            }
            // Varchar with no size set, as for the other text parameters.
            ptb_ventil.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_ventil);

            SqlParameter ptb_aztmacq_1;
            // The nine @tb_aztmacq_N blocks are all SmallInt, unlike the Int @tb_mascli_N and
            // @tb_masfor_N series.
            if (_tb_aztmacq_1 == null)
            {
                ptb_aztmacq_1 = new SqlParameter("@tb_aztmacq_1", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_1 = new SqlParameter("@tb_aztmacq_1", _tb_aztmacq_1);
            }
            // SmallInt range, -32,768 to 32,767, applies to every @tb_aztmacq_N value.
            ptb_aztmacq_1.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_1);

            SqlParameter ptb_aztmacq_2;
            if (_tb_aztmacq_2 == null)
            {
                ptb_aztmacq_2 = new SqlParameter("@tb_aztmacq_2", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_2 = new SqlParameter("@tb_aztmacq_2", _tb_aztmacq_2);
            }
            // Same SmallInt handling as @tb_aztmacq_1.
            ptb_aztmacq_2.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_2);

            SqlParameter ptb_aztmacq_3;
            if (_tb_aztmacq_3 == null)
            {
                ptb_aztmacq_3 = new SqlParameter("@tb_aztmacq_3", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_3 = new SqlParameter("@tb_aztmacq_3", _tb_aztmacq_3);
            }
            // A value of 0 is sent as 0, not NULL; only a null field turns into DBNull.Value.
            ptb_aztmacq_3.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_3);

            SqlParameter ptb_aztmacq_4;
            if (_tb_aztmacq_4 == null)
            {
                ptb_aztmacq_4 = new SqlParameter("@tb_aztmacq_4", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_4 = new SqlParameter("@tb_aztmacq_4", _tb_aztmacq_4);
            }
            // Same SmallInt pinning. An Int-sized value such as 100,000 fails conversion at
            // execution.
            ptb_aztmacq_4.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_4);

            SqlParameter ptb_aztmacq_5;
            if (_tb_aztmacq_5 == null)
            {
                ptb_aztmacq_5 = new SqlParameter("@tb_aztmacq_5", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_5 = new SqlParameter("@tb_aztmacq_5", _tb_aztmacq_5);
            }
            // Same SmallInt handling as the rest of the series.
            ptb_aztmacq_5.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_5);

            SqlParameter ptb_aztmacq_6;
            if (_tb_aztmacq_6 == null)
            {
                ptb_aztmacq_6 = new SqlParameter("@tb_aztmacq_6", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_6 = new SqlParameter("@tb_aztmacq_6", _tb_aztmacq_6);
            }
            // Each @tb_aztmacq_N name must appear in the statement text for its value to be used.
            // An unused parameter is still sent with the command.
            ptb_aztmacq_6.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_6);

            SqlParameter ptb_aztmacq_7;
            if (_tb_aztmacq_7 == null)
            {
                ptb_aztmacq_7 = new SqlParameter("@tb_aztmacq_7", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_7 = new SqlParameter("@tb_aztmacq_7", _tb_aztmacq_7);
            }
            // Same SmallInt handling.
            ptb_aztmacq_7.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_7);

            SqlParameter ptb_aztmacq_8;
            if (_tb_aztmacq_8 == null)
            {
                ptb_aztmacq_8 = new SqlParameter("@tb_aztmacq_8", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_8 = new SqlParameter("@tb_aztmacq_8", _tb_aztmacq_8);
            }
            // Same SmallInt handling; the null test reads only _tb_aztmacq_8.
            ptb_aztmacq_8.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_8);

            SqlParameter ptb_aztmacq_9;
            if (_tb_aztmacq_9 == null)
            {
                ptb_aztmacq_9 = new SqlParameter("@tb_aztmacq_9", DBNull.Value);
            }
            else
            {
                ptb_aztmacq_9 = new SqlParameter("@tb_aztmacq_9", _tb_aztmacq_9);
            }
            // Last @tb_aztmacq_N parameter. The series stops at 9, while @tb_mascli_N and
            // @tb_masfor_N run to 10.
            ptb_aztmacq_9.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_aztmacq_9);

            SqlParameter ptb_dtullg;
            if (_tb_dtullg == null)
            {
                ptb_dtullg = new SqlParameter("@tb_dtullg", DBNull.Value);
            }
            else
            {
                ptb_dtullg = new SqlParameter("@tb_dtullg", _tb_dtullg);
            }
            // datetime keeps time in steps of about 1/300 second, so 10:00:00.005 is stored as
            // 10:00:00.007, and a value read back may differ from the field by a few milliseconds.
            ptb_dtullg.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtullg);

            SqlParameter ptb_rgullg;
            if (_tb_rgullg == null)
            {
                ptb_rgullg = new SqlParameter("@tb_rgullg", DBNull.Value);
            }
            else
            {
                ptb_rgullg = new SqlParameter("@tb_rgullg", _tb_rgullg);
            }
            // Int. A null field becomes an int NULL; any value from the 32-bit range is sent as it
            // is.
            ptb_rgullg.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_rgullg);

            SqlParameter ptb_riullg;
            if (_tb_riullg == null)
            {
                ptb_riullg = new SqlParameter("@tb_riullg", DBNull.Value);
            }
            else
            {
                ptb_riullg = new SqlParameter("@tb_riullg", _tb_riullg);
            }
            // Same Int handling as @tb_rgullg, filled from its own field.
            ptb_riullg.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_riullg);

            SqlParameter ptb_prdalg;
            if (_tb_prdalg == null)
            {
                ptb_prdalg = new SqlParameter("@tb_prdalg", DBNull.Value);
            }
            else
            {
                ptb_prdalg = new SqlParameter("@tb_prdalg", _tb_prdalg);
            }
            // Decimal with value-derived precision and scale. For example, 0.05m goes out with
            // scale 2.
            ptb_prdalg.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_prdalg);

            SqlParameter ptb_pravlg;
            if (_tb_pravlg == null)
            {
                ptb_pravlg = new SqlParameter("@tb_pravlg", DBNull.Value);
            }
            else
            {
                ptb_pravlg = new SqlParameter("@tb_pravlg", _tb_pravlg);
            }
            // Same Decimal handling as @tb_prdalg.
            ptb_pravlg.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_pravlg);

            SqlParameter ptb_dtulel;
            if (_tb_dtulel == null)
            {
                ptb_dtulel = new SqlParameter("@tb_dtulel", DBNull.Value);
            }
            else
            {
                ptb_dtulel = new SqlParameter("@tb_dtulel", _tb_dtulel);
            }
            // The DateTime's Kind is not sent. A UTC value and a local value with the same clock
            // reading arrive as the same datetime.
            ptb_dtulel.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulel);

            SqlParameter ptb_rgulel;
            if (_tb_rgulel == null)
            {
                ptb_rgulel = new SqlParameter("@tb_rgulel", DBNull.Value);
            }
            else
            {
                ptb_rgulel = new SqlParameter("@tb_rgulel", _tb_rgulel);
            }
            // Int, same range rules as @tb_rgullg.
            ptb_rgulel.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_rgulel);

            SqlParameter ptb_dtulgm;
            if (_tb_dtulgm == null)
            {
                ptb_dtulgm = new SqlParameter("@tb_dtulgm", DBNull.Value);
            }
            else
            {
                ptb_dtulgm = new SqlParameter("@tb_dtulgm", _tb_dtulgm);
            }
            // Datetime, with the same range limit and rounding as the other date parameters.
            ptb_dtulgm.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulgm);

            SqlParameter ptb_riulgm;
            if (_tb_riulgm == null)
            {
                ptb_riulgm = new SqlParameter("@tb_riulgm", DBNull.Value);
            }
            else
            {
                ptb_riulgm = new SqlParameter("@tb_riulgm", _tb_riulgm);
            }
            // Int pinning. A null field becomes NULL rather than 0.
            ptb_riulgm.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_riulgm);

            SqlParameter ptb_prcagm;
            if (_tb_prcagm == null)
            {
                ptb_prcagm = new SqlParameter("@tb_prcagm", DBNull.Value);
            }
            else
            {
                ptb_prcagm = new SqlParameter("@tb_prcagm", _tb_prcagm);
            }
            // SqlDbType.Float is SQL Server's 8-byte float, the same as a .NET double. Values such
            // as 0.1 have no exact binary form and are stored as the nearest double.
            ptb_prcagm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(ptb_prcagm);

            SqlParameter ptb_prscgm;
            if (_tb_prscgm == null)
            {
                ptb_prscgm = new SqlParameter("@tb_prscgm", DBNull.Value);
            }
            else
            {
                ptb_prscgm = new SqlParameter("@tb_prscgm", _tb_prscgm);
            }
            // Same Float handling as @tb_prcagm. Comparisons for exact equality on such values can
            // miss by a tiny fraction.
            ptb_prscgm.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(ptb_prscgm);

            SqlParameter ptb_dtulap;
            if (_tb_dtulap == null)
            {
                ptb_dtulap = new SqlParameter("@tb_dtulap", DBNull.Value);
            }
            else
            {
                ptb_dtulap = new SqlParameter("@tb_dtulap", _tb_dtulap);
            }
            // Datetime, with null handling identical to the other date parameters.
            ptb_dtulap.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulap);

            SqlParameter ptb_dtulst;
            if (_tb_dtulst == null)
            {
                ptb_dtulst = new SqlParameter("@tb_dtulst", DBNull.Value);
            }
            else
            {
                ptb_dtulst = new SqlParameter("@tb_dtulst", _tb_dtulst);
            }
            // Datetime. A time part in the field is kept, subject to the 1/300-second rounding.
            ptb_dtulst.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulst);

            SqlParameter ptb_dtatsw;
            if (_tb_dtatsw == null)
            {
                ptb_dtatsw = new SqlParameter("@tb_dtatsw", DBNull.Value);
            }
            else
            {
                ptb_dtatsw = new SqlParameter("@tb_dtatsw", _tb_dtatsw);
            }
            // Datetime that pairs in the statement with @tb_oratsw, which is pinned to Int below;
            // the two are bound independently.
            ptb_dtatsw.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtatsw);

            SqlParameter ptb_oratsw;
            if (_tb_oratsw == null)
            {
                ptb_oratsw = new SqlParameter("@tb_oratsw", DBNull.Value);
            }
            else
            {
                ptb_oratsw = new SqlParameter("@tb_oratsw", _tb_oratsw);
            }
            // Int, not a time type. Whatever the field holds must fit in 32 bits.
            ptb_oratsw.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_oratsw);

            SqlParameter ptb_dtavsw;
            if (_tb_dtavsw == null)
            {
                ptb_dtavsw = new SqlParameter("@tb_dtavsw", DBNull.Value);
            }
            else
            {
                ptb_dtavsw = new SqlParameter("@tb_dtavsw", _tb_dtavsw);
            }
            // Datetime, with the same null rule as the others.
            ptb_dtavsw.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtavsw);

            SqlParameter ptb_oravsw;
            if (_tb_oravsw == null)
            {
                ptb_oravsw = new SqlParameter("@tb_oravsw", DBNull.Value);
            }
            else
            {
                ptb_oravsw = new SqlParameter("@tb_oravsw", _tb_oravsw);
            }
            // Int, handled like @tb_oratsw.
            ptb_oravsw.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_oravsw);

            SqlParameter ptb_dtulrv;
            if (_tb_dtulrv == null)
            {
                ptb_dtulrv = new SqlParameter("@tb_dtulrv", DBNull.Value);
            }
            else
            {
                ptb_dtulrv = new SqlParameter("@tb_dtulrv", _tb_dtulrv);
            }
            // Datetime. DateTime.MaxValue converts only after rounding, so values at that extreme
            // may not round-trip exactly.
            ptb_dtulrv.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulrv);

            SqlParameter ptb_dtulsv;
            if (_tb_dtulsv == null)
            {
                ptb_dtulsv = new SqlParameter("@tb_dtulsv", DBNull.Value);
            }
            else
            {
                ptb_dtulsv = new SqlParameter("@tb_dtulsv", _tb_dtulsv);
            }
            // Datetime, same handling as @tb_dtulrv.
            ptb_dtulsv.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulsv);

            SqlParameter ptb_recuiva;
            if (_tb_recuiva == null)
            {
                ptb_recuiva = new SqlParameter("@tb_recuiva", DBNull.Value);
            }
            else
            {
                ptb_recuiva = new SqlParameter("@tb_recuiva", _tb_recuiva);
            }
            // Float, so the value travels as an 8-byte double, as for @tb_prcagm.
            ptb_recuiva.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(ptb_recuiva);

            SqlParameter ptb_ac12iva;
            if (_tb_ac12iva == null)
            {
                ptb_ac12iva = new SqlParameter("@tb_ac12iva", DBNull.Value);
            }
            else
            {
                ptb_ac12iva = new SqlParameter("@tb_ac12iva", _tb_ac12iva);
            }
            // Decimal, unlike the Float just above. Values such as 0.1m are sent exactly, with
            // precision and scale derived from the value.
            ptb_ac12iva.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_ac12iva);

            SqlParameter ptb_dtulrci;
            if (_tb_dtulrci == null)
            {
                ptb_dtulrci = new SqlParameter("@tb_dtulrci", DBNull.Value);
            }
            else
            {
                ptb_dtulrci = new SqlParameter("@tb_dtulrci", _tb_dtulrci);
            }
            // Datetime, with the same null and range rules as the other date parameters.
            ptb_dtulrci.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulrci);

            SqlParameter ptb_dtulrcv;
            if (_tb_dtulrcv == null)
            {
                ptb_dtulrcv = new SqlParameter("@tb_dtulrcv", DBNull.Value);
            }
            else
            {
                ptb_dtulrcv = new SqlParameter("@tb_dtulrcv", _tb_dtulrcv);
            }
            // Datetime, same as @tb_dtulrci.
            ptb_dtulrcv.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulrcv);

            SqlParameter ptb_rgulrci;
            if (_tb_rgulrci == null)
            {
                ptb_rgulrci = new SqlParameter("@tb_rgulrci", DBNull.Value);
            }
            else
            {
                ptb_rgulrci = new SqlParameter("@tb_rgulrci", _tb_rgulrci);
            }
            // Int, same range as the other Int parameters.
            ptb_rgulrci.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_rgulrci);

            SqlParameter ptb_rgulrcv;
            if (_tb_rgulrcv == null)
            {
                ptb_rgulrcv = new SqlParameter("@tb_rgulrcv", DBNull.Value);
            }
            else
            {
                ptb_rgulrcv = new SqlParameter("@tb_rgulrcv", _tb_rgulrcv);
            }
            // Int, handled like @tb_rgulrci.
            ptb_rgulrcv.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_rgulrcv);

            SqlParameter ptb_dtulaca;
            if (_tb_dtulaca == null)
            {
                ptb_dtulaca = new SqlParameter("@tb_dtulaca", DBNull.Value);
            }
            else
            {
                ptb_dtulaca = new SqlParameter("@tb_dtulaca", _tb_dtulaca);
            }
            // Datetime. A null field becomes a datetime NULL.
            ptb_dtulaca.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulaca);

            SqlParameter ptb_datnasc;
            if (_tb_datnasc == null)
            {
                ptb_datnasc = new SqlParameter("@tb_datnasc", DBNull.Value);
            }
            else
            {
                ptb_datnasc = new SqlParameter("@tb_datnasc", _tb_datnasc);
            }
            // Datetime. A time-of-day part in the field is sent too; nothing here strips it.
            ptb_datnasc.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_datnasc);

            SqlParameter ptb_locnasc;
            if (_tb_locnasc == null)
            {
                ptb_locnasc = new SqlParameter("@tb_locnasc", DBNull.Value);
            }
            else
            {
                ptb_locnasc = new SqlParameter("@tb_locnasc", _tb_locnasc);
            }
            // Varchar, with the size taken from the value.
            ptb_locnasc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_locnasc);

            SqlParameter ptb_pronasc;
            if (_tb_pronasc == null)
            {
                ptb_pronasc = new SqlParameter("@tb_pronasc", DBNull.Value);
            }
            else
            {
                ptb_pronasc = new SqlParameter("@tb_pronasc", _tb_pronasc);
            }
            // Varchar. For example, a two-letter value is declared with length 2.
            ptb_pronasc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_pronasc);

            SqlParameter ptb_sesso;
            if (_tb_sesso == null)
            {
                ptb_sesso = new SqlParameter("@tb_sesso", DBNull.Value);
            }
            else
            {
                ptb_sesso = new SqlParameter("@tb_sesso", _tb_sesso);
            }
            // Varchar. An empty string is sent as empty, distinct from the NULL sent for null.
            ptb_sesso.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_sesso);

            SqlParameter ptb_perfis;
            if (_tb_perfis == null)
            {
                ptb_perfis = new SqlParameter("@tb_perfis", DBNull.Value);
            }
            else
            {
                ptb_perfis = new SqlParameter("@tb_perfis", _tb_perfis);
            }
            // Varchar, same pinning as the other text fields.
            ptb_perfis.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_perfis);

            SqlParameter ptb_natura;
            if (_tb_natura == null)
            {
                ptb_natura = new SqlParameter("@tb_natura", DBNull.Value);
            }
            else
            {
                ptb_natura = new SqlParameter("@tb_natura", _tb_natura);
            }
            // SmallInt with the usual -32,768 to 32,767 range.
            ptb_natura.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_natura);

            SqlParameter ptb_descatt;
            if (_tb_descatt == null)
            {
                ptb_descatt = new SqlParameter("@tb_descatt", DBNull.Value);
            }
            else
            {
                ptb_descatt = new SqlParameter("@tb_descatt", _tb_descatt);
            }
            // Varchar. Long free text is sent whole, and any limit is enforced by the column, not
            // here.
            ptb_descatt.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_descatt);

            SqlParameter ptb_subcdat;
            if (_tb_subcdat == null)
            {
                ptb_subcdat = new SqlParameter("@tb_subcdat", DBNull.Value);
            }
            else
            {
                ptb_subcdat = new SqlParameter("@tb_subcdat", _tb_subcdat);
            }
            // SmallInt, handled like @tb_natura.
            ptb_subcdat.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_subcdat);

            SqlParameter ptb_dtulppj;
            if (_tb_dtulppj == null)
            {
                ptb_dtulppj = new SqlParameter("@tb_dtulppj", DBNull.Value);
            }
            else
            {
                ptb_dtulppj = new SqlParameter("@tb_dtulppj", _tb_dtulppj);
            }
            // Datetime, same handling as the other dates.
            ptb_dtulppj.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulppj);

            SqlParameter ptb_dtulmrp;
            if (_tb_dtulmrp == null)
            {
                ptb_dtulmrp = new SqlParameter("@tb_dtulmrp", DBNull.Value);
            }
            else
            {
                ptb_dtulmrp = new SqlParameter("@tb_dtulmrp", _tb_dtulmrp);
            }
            // Datetime, same handling as @tb_dtulppj.
            ptb_dtulmrp.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulmrp);

            SqlParameter ptb_plafond2;
            if (_tb_plafond2 == null)
            {
                ptb_plafond2 = new SqlParameter("@tb_plafond2", DBNull.Value);
            }
            else
            {
                ptb_plafond2 = new SqlParameter("@tb_plafond2", _tb_plafond2);
            }
            // Decimal, handled like @tb_plafond: precision and scale come from each value.
            ptb_plafond2.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_plafond2);

            SqlParameter ptb_plafond3;
            if (_tb_plafond3 == null)
            {
                ptb_plafond3 = new SqlParameter("@tb_plafond3", DBNull.Value);
            }
            else
            {
                ptb_plafond3 = new SqlParameter("@tb_plafond3", _tb_plafond3);
            }
            // Decimal, same as @tb_plafond2. For example, 250000.75m has precision 8 and scale 2.
            ptb_plafond3.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_plafond3);

            SqlParameter ptb_dtulplaf;
            if (_tb_dtulplaf == null)
            {
                ptb_dtulplaf = new SqlParameter("@tb_dtulplaf", DBNull.Value);
            }
            else
            {
                ptb_dtulplaf = new SqlParameter("@tb_dtulplaf", _tb_dtulplaf);
            }
            // Datetime. It pairs by name with @tb_plafond, but the two are bound independently.
            ptb_dtulplaf.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulplaf);

            SqlParameter ptb_dtulplaf2;
            if (_tb_dtulplaf2 == null)
            {
                ptb_dtulplaf2 = new SqlParameter("@tb_dtulplaf2", DBNull.Value);
            }
            else
            {
                ptb_dtulplaf2 = new SqlParameter("@tb_dtulplaf2", _tb_dtulplaf2);
            }
            // Datetime, same handling as @tb_dtulplaf.
            ptb_dtulplaf2.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulplaf2);

            SqlParameter ptb_dtulplaf3;
            if (_tb_dtulplaf3 == null)
            {
                ptb_dtulplaf3 = new SqlParameter("@tb_dtulplaf3", DBNull.Value);
            }
            else
            {
                ptb_dtulplaf3 = new SqlParameter("@tb_dtulplaf3", _tb_dtulplaf3);
            }
            // Datetime, same handling as @tb_dtulplaf.
            ptb_dtulplaf3.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulplaf3);

            SqlParameter ptb_codattx;
            if (_tb_codattx == null)
            {
                ptb_codattx = new SqlParameter("@tb_codattx", DBNull.Value);
            }
            else
            {
                ptb_codattx = new SqlParameter("@tb_codattx", _tb_codattx);
            }
            // Varchar, unlike @tb_codatt, which is SmallInt. The two are separate fields and
            // separate parameters.
            ptb_codattx.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_codattx);

            SqlParameter ptb_multatt;
            if (_tb_multatt == null)
            {
                ptb_multatt = new SqlParameter("@tb_multatt", DBNull.Value);
            }
            else
            {
                ptb_multatt = new SqlParameter("@tb_multatt", _tb_multatt);
            }
            // Varchar, with the size inferred from the value.
            ptb_multatt.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_multatt);

            SqlParameter ptb_regautotr;
            if (_tb_regautotr == null)
            {
                ptb_regautotr = new SqlParameter("@tb_regautotr", DBNull.Value);
            }
            else
            {
                ptb_regautotr = new SqlParameter("@tb_regautotr", _tb_regautotr);
            }
            // Varchar. A single character such as "S" is declared with length 1.
            ptb_regautotr.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_regautotr);

            SqlParameter ptb_crivacomp;
            if (_tb_crivacomp == null)
            {
                ptb_crivacomp = new SqlParameter("@tb_crivacomp", DBNull.Value);
            }
            else
            {
                ptb_crivacomp = new SqlParameter("@tb_crivacomp", _tb_crivacomp);
            }
            // Decimal, same value-derived precision and scale as the other decimals.
            ptb_crivacomp.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_crivacomp);

            SqlParameter ptb_crivacut;
            if (_tb_crivacut == null)
            {
                ptb_crivacut = new SqlParameter("@tb_crivacut", DBNull.Value);
            }
            else
            {
                ptb_crivacut = new SqlParameter("@tb_crivacut", _tb_crivacut);
            }
            // Decimal, handled like @tb_crivacomp.
            ptb_crivacut.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_crivacut);

            SqlParameter ptb_crivacompa;
            if (_tb_crivacompa == null)
            {
                ptb_crivacompa = new SqlParameter("@tb_crivacompa", DBNull.Value);
            }
            else
            {
                ptb_crivacompa = new SqlParameter("@tb_crivacompa", _tb_crivacompa);
            }
            // Decimal, handled like @tb_crivacomp.
            ptb_crivacompa.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_crivacompa);

            SqlParameter ptb_crivacuta;
            if (_tb_crivacuta == null)
            {
                ptb_crivacuta = new SqlParameter("@tb_crivacuta", DBNull.Value);
            }
            else
            {
                ptb_crivacuta = new SqlParameter("@tb_crivacuta", _tb_crivacuta);
            }
            ptb_crivacuta.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_crivacuta);

            SqlParameter ptb_intraper;
            if (_tb_intraper == null)
            {
                ptb_intraper = new SqlParameter("@tb_intraper", DBNull.Value);
            }
            else
            {
                ptb_intraper = new SqlParameter("@tb_intraper", _tb_intraper);
            }
            // Varchar, same handling as the other text fields.
            ptb_intraper.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_intraper);

            SqlParameter ptb_intraperacq;
            if (_tb_intraperacq == null)
            {
                ptb_intraperacq = new SqlParameter("@tb_intraperacq", DBNull.Value);
            }
            else
            {
                ptb_intraperacq = new SqlParameter("@tb_intraperacq", _tb_intraperacq);
            }
            // Varchar, same as @tb_intraper.
            ptb_intraperacq.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_intraperacq);

            SqlParameter ptb_azcodpcon;
            if (_tb_azcodpcon == null)
            {
                ptb_azcodpcon = new SqlParameter("@tb_azcodpcon", DBNull.Value);
            }
            else
            {
                ptb_azcodpcon = new SqlParameter("@tb_azcodpcon", _tb_azcodpcon);
            }
            // Varchar. Digits in it stay text, so leading zeros survive.
            ptb_azcodpcon.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodpcon);

            SqlParameter ptb_azcodanag;
            if (_tb_azcodanag == null)
            {
                ptb_azcodanag = new SqlParameter("@tb_azcodanag", DBNull.Value);
            }
            else
            {
                ptb_azcodanag = new SqlParameter("@tb_azcodanag", _tb_azcodanag);
            }
            // Int. Values up to 2,147,483,647 fit.
            ptb_azcodanag.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_azcodanag);

            SqlParameter ptb_azgestscad;
            if (_tb_azgestscad == null)
            {
                ptb_azgestscad = new SqlParameter("@tb_azgestscad", DBNull.Value);
            }
            else
            {
                ptb_azgestscad = new SqlParameter("@tb_azgestscad", _tb_azgestscad);
            }
            // Varchar, same handling as the other text fields.
            ptb_azgestscad.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azgestscad);

            SqlParameter ptb_azcodstud;
            if (_tb_azcodstud == null)
            {
                ptb_azcodstud = new SqlParameter("@tb_azcodstud", DBNull.Value);
            }
            else
            {
                ptb_azcodstud = new SqlParameter("@tb_azcodstud", _tb_azcodstud);
            }
            // SmallInt. For example, 500 is fine, while 33,000 fails at execution.
            ptb_azcodstud.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_azcodstud);

            SqlParameter ptb_azcodgrua;
            if (_tb_azcodgrua == null)
            {
                ptb_azcodgrua = new SqlParameter("@tb_azcodgrua", DBNull.Value);
            }
            else
            {
                ptb_azcodgrua = new SqlParameter("@tb_azcodgrua", _tb_azcodgrua);
            }
            // SmallInt, same handling as @tb_azcodstud.
            ptb_azcodgrua.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_azcodgrua);

            SqlParameter ptb_azstato;
            if (_tb_azstato == null)
            {
                ptb_azstato = new SqlParameter("@tb_azstato", DBNull.Value);
            }
            else
            {
                ptb_azstato = new SqlParameter("@tb_azstato", _tb_azstato);
            }
            // Varchar, with size from the value.
            ptb_azstato.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azstato);

            SqlParameter ptb_azpersfg;
            if (_tb_azpersfg == null)
            {
                ptb_azpersfg = new SqlParameter("@tb_azpersfg", DBNull.Value);
            }
            else
            {
                ptb_azpersfg = new SqlParameter("@tb_azpersfg", _tb_azpersfg);
            }
            // Varchar, same handling.
            ptb_azpersfg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azpersfg);

            SqlParameter ptb_azprofes;
            if (_tb_azprofes == null)
            {
                ptb_azprofes = new SqlParameter("@tb_azprofes", DBNull.Value);
            }
            else
            {
                ptb_azprofes = new SqlParameter("@tb_azprofes", _tb_azprofes);
            }
            // Varchar, same handling.
            ptb_azprofes.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azprofes);

            SqlParameter ptb_azcondom;
            if (_tb_azcondom == null)
            {
                ptb_azcondom = new SqlParameter("@tb_azcondom", DBNull.Value);
            }
            else
            {
                ptb_azcondom = new SqlParameter("@tb_azcondom", _tb_azcondom);
            }
            // Varchar, same handling.
            ptb_azcondom.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcondom);

            SqlParameter ptb_azcodcomu;
            if (_tb_azcodcomu == null)
            {
                ptb_azcodcomu = new SqlParameter("@tb_azcodcomu", DBNull.Value);
            }
            else
            {
                ptb_azcodcomu = new SqlParameter("@tb_azcodcomu", _tb_azcodcomu);
            }
            // Varchar. An all-digit code is still sent as text.
            ptb_azcodcomu.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodcomu);

            SqlParameter ptb_uldestcorr;
            if (_tb_uldestcorr == null)
            {
                ptb_uldestcorr = new SqlParameter("@tb_uldestcorr", DBNull.Value);
            }
            else
            {
                ptb_uldestcorr = new SqlParameter("@tb_uldestcorr", _tb_uldestcorr);
            }
            // Int, null becoming an int NULL.
            ptb_uldestcorr.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_uldestcorr);

            SqlParameter ptb_uldestsedel;
            if (_tb_uldestsedel == null)
            {
                ptb_uldestsedel = new SqlParameter("@tb_uldestsedel", DBNull.Value);
            }
            else
            {
                ptb_uldestsedel = new SqlParameter("@tb_uldestsedel", _tb_uldestsedel);
            }
            // Int, same handling as @tb_uldestcorr.
            ptb_uldestsedel.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_uldestsedel);

            SqlParameter ptb_uldestdomf;
            if (_tb_uldestdomf == null)
            {
                ptb_uldestdomf = new SqlParameter("@tb_uldestdomf", DBNull.Value);
            }
            else
            {
                ptb_uldestdomf = new SqlParameter("@tb_uldestdomf", _tb_uldestdomf);
            }
            // Int, same handling as @tb_uldestcorr.
            ptb_uldestdomf.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_uldestdomf);

            SqlParameter ptb_uldestresan;
            if (_tb_uldestresan == null)
            {
                ptb_uldestresan = new SqlParameter("@tb_uldestresan", DBNull.Value);
            }
            else
            {
                ptb_uldestresan = new SqlParameter("@tb_uldestresan", _tb_uldestresan);
            }
            // Int, last of the four @tb_uldest* parameters, all typed alike.
            ptb_uldestresan.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_uldestresan);

            SqlParameter ptb_azsiglaric;
            if (_tb_azsiglaric == null)
            {
                ptb_azsiglaric = new SqlParameter("@tb_azsiglaric", DBNull.Value);
            }
            else
            {
                ptb_azsiglaric = new SqlParameter("@tb_azsiglaric", _tb_azsiglaric);
            }
            // Varchar, with size taken from the value.
            ptb_azsiglaric.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azsiglaric);

            SqlParameter ptb_azcognome;
            if (_tb_azcognome == null)
            {
                ptb_azcognome = new SqlParameter("@tb_azcognome", DBNull.Value);
            }
            else
            {
                ptb_azcognome = new SqlParameter("@tb_azcognome", _tb_azcognome);
            }
            // Varchar. Accented letters survive only if the target code page has them, as noted
            // for @tb_azrags1.
            ptb_azcognome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcognome);

            SqlParameter ptb_aznome;
            if (_tb_aznome == null)
            {
                ptb_aznome = new SqlParameter("@tb_aznome", DBNull.Value);
            }
            else
            {
                ptb_aznome = new SqlParameter("@tb_aznome", _tb_aznome);
            }
            // Varchar, same conversion rule as @tb_azcognome.
            ptb_aznome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aznome);

            SqlParameter ptb_azcodcomn;
            if (_tb_azcodcomn == null)
            {
                ptb_azcodcomn = new SqlParameter("@tb_azcodcomn", DBNull.Value);
            }
            else
            {
                ptb_azcodcomn = new SqlParameter("@tb_azcodcomn", _tb_azcodcomn);
            }
            // Varchar, same handling.
            ptb_azcodcomn.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodcomn);

            SqlParameter ptb_aznazion1;
            if (_tb_aznazion1 == null)
            {
                ptb_aznazion1 = new SqlParameter("@tb_aznazion1", DBNull.Value);
            }
            else
            {
                ptb_aznazion1 = new SqlParameter("@tb_aznazion1", _tb_aznazion1);
            }
            // Varchar, same handling.
            ptb_aznazion1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aznazion1);

            SqlParameter ptb_aznazion2;
            if (_tb_aznazion2 == null)
            {
                ptb_aznazion2 = new SqlParameter("@tb_aznazion2", DBNull.Value);
            }
            else
            {
                ptb_aznazion2 = new SqlParameter("@tb_aznazion2", _tb_aznazion2);
            }
            // Varchar, same as @tb_aznazion1; each reads its own field.
            ptb_aznazion2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aznazion2);

            SqlParameter ptb_aztelef;
            if (_tb_aztelef == null)
            {
                ptb_aztelef = new SqlParameter("@tb_aztelef", DBNull.Value);
            }
            else
            {
                ptb_aztelef = new SqlParameter("@tb_aztelef", _tb_aztelef);
            }
            // Varchar, so separators and a leading "+" are kept as typed.
            ptb_aztelef.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aztelef);

            SqlParameter ptb_azfaxtlx;
            if (_tb_azfaxtlx == null)
            {
                ptb_azfaxtlx = new SqlParameter("@tb_azfaxtlx", DBNull.Value);
            }
            else
            {
                ptb_azfaxtlx = new SqlParameter("@tb_azfaxtlx", _tb_azfaxtlx);
            }
            // Varchar, same handling as @tb_aztelef.
            ptb_azfaxtlx.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azfaxtlx);

            SqlParameter ptb_azemail;
            if (_tb_azemail == null)
            {
                ptb_azemail = new SqlParameter("@tb_azemail", DBNull.Value);
            }
            else
            {
                ptb_azemail = new SqlParameter("@tb_azemail", _tb_azemail);
            }
            // Varchar. The value is sent as it is; nothing here checks its format.
            ptb_azemail.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azemail);

            SqlParameter ptb_azwebsite;
            if (_tb_azwebsite == null)
            {
                ptb_azwebsite = new SqlParameter("@tb_azwebsite", DBNull.Value);
            }
            else
            {
                ptb_azwebsite = new SqlParameter("@tb_azwebsite", _tb_azwebsite);
            }
            // Varchar, with no format check.
            ptb_azwebsite.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azwebsite);

            SqlParameter ptb_azusaem;
            if (_tb_azusaem == null)
            {
                ptb_azusaem = new SqlParameter("@tb_azusaem", DBNull.Value);
            }
            else
            {
                ptb_azusaem = new SqlParameter("@tb_azusaem", _tb_azusaem);
            }
            // Varchar, same handling.
            ptb_azusaem.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azusaem);

            SqlParameter ptb_azopnome;
            if (_tb_azopnome == null)
            {
                ptb_azopnome = new SqlParameter("@tb_azopnome", DBNull.Value);
            }
            else
            {
                ptb_azopnome = new SqlParameter("@tb_azopnome", _tb_azopnome);
            }
            // Varchar, same handling.
            ptb_azopnome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azopnome);

            SqlParameter ptb_azwebuid;
            if (_tb_azwebuid == null)
            {
                ptb_azwebuid = new SqlParameter("@tb_azwebuid", DBNull.Value);
            }
            else
            {
                ptb_azwebuid = new SqlParameter("@tb_azwebuid", _tb_azwebuid);
            }
            // Varchar, same handling.
            ptb_azwebuid.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azwebuid);

            SqlParameter ptb_azwebpwd;
            if (_tb_azwebpwd == null)
            {
                ptb_azwebpwd = new SqlParameter("@tb_azwebpwd", DBNull.Value);
            }
            else
            {
                ptb_azwebpwd = new SqlParameter("@tb_azwebpwd", _tb_azwebpwd);
            }
            // Varchar. The field's content is sent exactly as held, with no transformation in this
            // method.
            ptb_azwebpwd.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azwebpwd);

            SqlParameter ptb_azstanasc;
            if (_tb_azstanasc == null)
            {
                ptb_azstanasc = new SqlParameter("@tb_azstanasc", DBNull.Value);
            }
            else
            {
                ptb_azstanasc = new SqlParameter("@tb_azstanasc", _tb_azstanasc);
            }
            // Varchar, same handling.
            ptb_azstanasc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azstanasc);

            SqlParameter ptb_azcodfisest;
            if (_tb_azcodfisest == null)
            {
                ptb_azcodfisest = new SqlParameter("@tb_azcodfisest", DBNull.Value);
            }
            else
            {
                ptb_azcodfisest = new SqlParameter("@tb_azcodfisest", _tb_azcodfisest);
            }
            // Varchar, same handling.
            ptb_azcodfisest.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodfisest);

            SqlParameter ptb_azcell;
            if (_tb_azcell == null)
            {
                ptb_azcell = new SqlParameter("@tb_azcell", DBNull.Value);
            }
            else
            {
                ptb_azcell = new SqlParameter("@tb_azcell", _tb_azcell);
            }
            // Varchar, so formatting characters in the number are kept.
            ptb_azcell.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcell);

            SqlParameter ptb_aztitolo;
            if (_tb_aztitolo == null)
            {
                ptb_aztitolo = new SqlParameter("@tb_aztitolo", DBNull.Value);
            }
            else
            {
                ptb_aztitolo = new SqlParameter("@tb_aztitolo", _tb_aztitolo);
            }
            // Varchar, same handling.
            ptb_aztitolo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aztitolo);

            SqlParameter ptb_azultagg;
            if (_tb_azultagg == null)
            {
                ptb_azultagg = new SqlParameter("@tb_azultagg", DBNull.Value);
            }
            else
            {
                ptb_azultagg = new SqlParameter("@tb_azultagg", _tb_azultagg);
            }
            // Datetime, same range and rounding as the other dates.
            ptb_azultagg.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_azultagg);

            SqlParameter ptb_azcoddpr;
            if (_tb_azcoddpr == null)
            {
                ptb_azcoddpr = new SqlParameter("@tb_azcoddpr", DBNull.Value);
            }
            else
            {
                ptb_azcoddpr = new SqlParameter("@tb_azcoddpr", _tb_azcoddpr);
            }
            // Varchar, same handling.
            ptb_azcoddpr.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcoddpr);

            SqlParameter ptb_azsolo740;
            if (_tb_azsolo740 == null)
            {
                ptb_azsolo740 = new SqlParameter("@tb_azsolo740", DBNull.Value);
            }
            else
            {
                ptb_azsolo740 = new SqlParameter("@tb_azsolo740", _tb_azsolo740);
            }
            // Varchar, even though the name ends in digits; the value travels as text.
            ptb_azsolo740.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azsolo740);

            SqlParameter ptb_azstatofed;
            if (_tb_azstatofed == null)
            {
                ptb_azstatofed = new SqlParameter("@tb_azstatofed", DBNull.Value);
            }
            else
            {
                ptb_azstatofed = new SqlParameter("@tb_azstatofed", _tb_azstatofed);
            }
            // Varchar, same handling.
            ptb_azstatofed.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azstatofed);

            SqlParameter ptb_pgullg;
            if (_tb_pgullg == null)
            {
                ptb_pgullg = new SqlParameter("@tb_pgullg", DBNull.Value);
            }
            else
            {
                ptb_pgullg = new SqlParameter("@tb_pgullg", _tb_pgullg);
            }
            // Int, handled like @tb_rgullg and @tb_riullg.
            ptb_pgullg.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_pgullg);

            SqlParameter ptb_azdoppes;
            if (_tb_azdoppes == null)
            {
                ptb_azdoppes = new SqlParameter("@tb_azdoppes", DBNull.Value);
            }
            else
            {
                ptb_azdoppes = new SqlParameter("@tb_azdoppes", _tb_azdoppes);
            }
            // Varchar, same handling.
            ptb_azdoppes.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azdoppes);

            SqlParameter ptb_escompp;
            if (_tb_escompp == null)
            {
                ptb_escompp = new SqlParameter("@tb_escompp", DBNull.Value);
            }
            else
            {
                ptb_escompp = new SqlParameter("@tb_escompp", _tb_escompp);
            }
            // SmallInt, same as @tb_escomp.
            ptb_escompp.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_escompp);

            SqlParameter ptb_dtullgp;
            if (_tb_dtullgp == null)
            {
                ptb_dtullgp = new SqlParameter("@tb_dtullgp", DBNull.Value);
            }
            else
            {
                ptb_dtullgp = new SqlParameter("@tb_dtullgp", _tb_dtullgp);
            }
            // Datetime, same handling as @tb_dtullg.
            ptb_dtullgp.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtullgp);

            SqlParameter ptb_rgullgp;
            if (_tb_rgullgp == null)
            {
                ptb_rgullgp = new SqlParameter("@tb_rgullgp", DBNull.Value);
            }
            else
            {
                ptb_rgullgp = new SqlParameter("@tb_rgullgp", _tb_rgullgp);
            }
            // Int, same type as @tb_rgullg.
            ptb_rgullgp.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_rgullgp);

            SqlParameter ptb_riullgp;
            if (_tb_riullgp == null)
            {
                ptb_riullgp = new SqlParameter("@tb_riullgp", DBNull.Value);
            }
            else
            {
                ptb_riullgp = new SqlParameter("@tb_riullgp", _tb_riullgp);
            }
            // Int, same type as @tb_riullg.
            ptb_riullgp.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_riullgp);

            SqlParameter ptb_prdalgp;
            if (_tb_prdalgp == null)
            {
                ptb_prdalgp = new SqlParameter("@tb_prdalgp", DBNull.Value);
            }
            else
            {
                ptb_prdalgp = new SqlParameter("@tb_prdalgp", _tb_prdalgp);
            }
            // Decimal, same as @tb_prdalg: precision and scale come from the value.
            ptb_prdalgp.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_prdalgp);

            SqlParameter ptb_pravlgp;
            if (_tb_pravlgp == null)
            {
                ptb_pravlgp = new SqlParameter("@tb_pravlgp", DBNull.Value);
            }
            else
            {
                ptb_pravlgp = new SqlParameter("@tb_pravlgp", _tb_pravlgp);
            }
            // Decimal, same as @tb_pravlg.
            ptb_pravlgp.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_pravlgp);

            SqlParameter ptb_pgullgp;
            if (_tb_pgullgp == null)
            {
                ptb_pgullgp = new SqlParameter("@tb_pgullgp", DBNull.Value);
            }
            else
            {
                ptb_pgullgp = new SqlParameter("@tb_pgullgp", _tb_pgullgp);
            }
            // Int, same type as @tb_pgullg.
            ptb_pgullgp.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_pgullgp);

            SqlParameter ptb_azsoggresi;
            if (_tb_azsoggresi == null)
            {
                ptb_azsoggresi = new SqlParameter("@tb_azsoggresi", DBNull.Value);
            }
            else
            {
                ptb_azsoggresi = new SqlParameter("@tb_azsoggresi", _tb_azsoggresi);
            }
            // Varchar, same handling.
            ptb_azsoggresi.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azsoggresi);

            SqlParameter ptb_azomocodice;
            if (_tb_azomocodice == null)
            {
                ptb_azomocodice = new SqlParameter("@tb_azomocodice", DBNull.Value);
            }
            else
            {
                ptb_azomocodice = new SqlParameter("@tb_azomocodice", _tb_azomocodice);
            }
            // Varchar, same handling.
            ptb_azomocodice.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azomocodice);

            SqlParameter ptb_azestcodiso;
            if (_tb_azestcodiso == null)
            {
                ptb_azestcodiso = new SqlParameter("@tb_azestcodiso", DBNull.Value);
            }
            else
            {
                ptb_azestcodiso = new SqlParameter("@tb_azestcodiso", _tb_azestcodiso);
            }
            // Varchar. For example, a two-letter code is declared with length 2.
            ptb_azestcodiso.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azestcodiso);

            SqlParameter ptb_azestpariva;
            if (_tb_azestpariva == null)
            {
                ptb_azestpariva = new SqlParameter("@tb_azestpariva", DBNull.Value);
            }
            else
            {
                ptb_azestpariva = new SqlParameter("@tb_azestpariva", _tb_azestpariva);
            }
            // Varchar, so any letters or digits in it are kept as text.
            ptb_azestpariva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azestpariva);

            SqlParameter ptb_azcodrtac;
            if (_tb_azcodrtac == null)
            {
                ptb_azcodrtac = new SqlParameter("@tb_azcodrtac", DBNull.Value);
            }
            else
            {
                ptb_azcodrtac = new SqlParameter("@tb_azcodrtac", _tb_azcodrtac);
            }
            // SmallInt, with the usual range.
            ptb_azcodrtac.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_azcodrtac);

            SqlParameter ptb_aznrtipo;
            if (_tb_aznrtipo == null)
            {
                ptb_aznrtipo = new SqlParameter("@tb_aznrtipo", DBNull.Value);
            }
            else
            {
                ptb_aznrtipo = new SqlParameter("@tb_aznrtipo", _tb_aznrtipo);
            }
            // Varchar, same handling.
            ptb_aznrtipo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_aznrtipo);

            SqlParameter ptb_aznranid;
            if (_tb_aznranid == null)
            {
                ptb_aznranid = new SqlParameter("@tb_aznranid", DBNull.Value);
            }
            else
            {
                ptb_aznranid = new SqlParameter("@tb_aznranid", _tb_aznranid);
            }
            // Int, same range as the other Int parameters.
            ptb_aznranid.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_aznranid);

            SqlParameter ptb_aznranrf;
            if (_tb_aznranrf == null)
            {
                ptb_aznranrf = new SqlParameter("@tb_aznranrf", DBNull.Value);
            }
            else
            {
                ptb_aznranrf = new SqlParameter("@tb_aznranrf", _tb_aznranrf);
            }
            // Int, same handling as @tb_aznranid.
            ptb_aznranrf.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_aznranrf);

            SqlParameter ptb_codstatos;
            if (_tb_codstatos == null)
            {
                ptb_codstatos = new SqlParameter("@tb_codstatos", DBNull.Value);
            }
            else
            {
                ptb_codstatos = new SqlParameter("@tb_codstatos", _tb_codstatos);
            }
            // SmallInt. For example, 3 is sent as 3, and null as a smallint NULL.
            ptb_codstatos.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_codstatos);

            SqlParameter ptb_azesconc;
            if (_tb_azesconc == null)
            {
                ptb_azesconc = new SqlParameter("@tb_azesconc", DBNull.Value);
            }
            else
            {
                ptb_azesconc = new SqlParameter("@tb_azesconc", _tb_azesconc);
            }
            // Varchar, same handling.
            ptb_azesconc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azesconc);

            SqlParameter ptb_datascad;
            if (_tb_datascad == null)
            {
                ptb_datascad = new SqlParameter("@tb_datascad", DBNull.Value);
            }
            else
            {
                ptb_datascad = new SqlParameter("@tb_datascad", _tb_datascad);
            }
            // Datetime. DateTime.MinValue in the field fails at execution, so only null yields an
            // empty date.
            ptb_datascad.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_datascad);

            SqlParameter ptb_siglasoc;
            if (_tb_siglasoc == null)
            {
                ptb_siglasoc = new SqlParameter("@tb_siglasoc", DBNull.Value);
            }
            else
            {
                ptb_siglasoc = new SqlParameter("@tb_siglasoc", _tb_siglasoc);
            }
            // Varchar, same handling.
            ptb_siglasoc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_siglasoc);

            SqlParameter ptb_azcodabi;
            if (_tb_azcodabi == null)
            {
                ptb_azcodabi = new SqlParameter("@tb_azcodabi", DBNull.Value);
            }
            else
            {
                ptb_azcodabi = new SqlParameter("@tb_azcodabi", _tb_azcodabi);
            }
            // Int, so an all-digit code loses leading zeros: 03069 is sent as 3069.
            ptb_azcodabi.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_azcodabi);

            SqlParameter ptb_azcodcab;
            if (_tb_azcodcab == null)
            {
                ptb_azcodcab = new SqlParameter("@tb_azcodcab", DBNull.Value);
            }
            else
            {
                ptb_azcodcab = new SqlParameter("@tb_azcodcab", _tb_azcodcab);
            }
            // Int, same effect on leading zeros as @tb_azcodabi.
            ptb_azcodcab.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_azcodcab);

            SqlParameter ptb_azrifriba;
            if (_tb_azrifriba == null)
            {
                ptb_azrifriba = new SqlParameter("@tb_azrifriba", DBNull.Value);
            }
            else
            {
                ptb_azrifriba = new SqlParameter("@tb_azrifriba", _tb_azrifriba);
            }
            // Varchar, same handling.
            ptb_azrifriba.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azrifriba);

            SqlParameter ptb_azcodcc;
            if (_tb_azcodcc == null)
            {
                ptb_azcodcc = new SqlParameter("@tb_azcodcc", DBNull.Value);
            }
            else
            {
                ptb_azcodcc = new SqlParameter("@tb_azcodcc", _tb_azcodcc);
            }
            // Varchar, so leading zeros in this code are kept, unlike the two Int codes above.
            ptb_azcodcc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azcodcc);

            SqlParameter ptb_azcodcaf;
            if (_tb_azcodcaf == null)
            {
                ptb_azcodcaf = new SqlParameter("@tb_azcodcaf", DBNull.Value);
            }
            else
            {
                ptb_azcodcaf = new SqlParameter("@tb_azcodcaf", _tb_azcodcaf);
            }
            // SmallInt, same range rules.
            ptb_azcodcaf.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(ptb_azcodcaf);

            SqlParameter ptb_azdichuni;
            if (_tb_azdichuni == null)
            {
                ptb_azdichuni = new SqlParameter("@tb_azdichuni", DBNull.Value);
            }
            else
            {
                ptb_azdichuni = new SqlParameter("@tb_azdichuni", _tb_azdichuni);
            }
            // Varchar, same handling.
            ptb_azdichuni.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_azdichuni);

            SqlParameter ptb_flriccf;
            if (_tb_flriccf == null)
            {
                ptb_flriccf = new SqlParameter("@tb_flriccf", DBNull.Value);
            }
            else
            {
                ptb_flriccf = new SqlParameter("@tb_flriccf", _tb_flriccf);
            }
            // Varchar, same handling.
            ptb_flriccf.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ptb_flriccf);

            SqlParameter ptb_capdelco;
            if (_tb_capdelco == null)
            {
                ptb_capdelco = new SqlParameter("@tb_capdelco", DBNull.Value);
            }
            else
            {
                ptb_capdelco = new SqlParameter("@tb_capdelco", _tb_capdelco);
            }
            // Decimal, with precision and scale from the value. For example, 10000.00m gives
            // precision 7 and scale 2.
            ptb_capdelco.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_capdelco);

            SqlParameter ptb_capsotco;
            if (_tb_capsotco == null)
            {
                ptb_capsotco = new SqlParameter("@tb_capsotco", DBNull.Value);
            }
            else
            {
                ptb_capsotco = new SqlParameter("@tb_capsotco", _tb_capsotco);
            }
            // Decimal, same handling as @tb_capdelco.
            ptb_capsotco.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_capsotco);

            SqlParameter ptb_capverco;
            if (_tb_capverco == null)
            {
                ptb_capverco = new SqlParameter("@tb_capverco", DBNull.Value);
            }
            else
            {
                ptb_capverco = new SqlParameter("@tb_capverco", _tb_capverco);
            }
            // Decimal, same handling as @tb_capdelco.
            ptb_capverco.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_capverco);

            SqlParameter ptb_capvalaz;
            if (_tb_capvalaz == null)
            {
                ptb_capvalaz = new SqlParameter("@tb_capvalaz", DBNull.Value);
            }
            else
            {
                ptb_capvalaz = new SqlParameter("@tb_capvalaz", _tb_capvalaz);
            }
            // Decimal, same handling as @tb_capdelco.
            ptb_capvalaz.SqlDbType = SqlDbType.Decimal;
            cmd.Parameters.Add(ptb_capvalaz);

            SqlParameter ptb_capnumaz;
            if (_tb_capnumaz == null)
            {
                ptb_capnumaz = new SqlParameter("@tb_capnumaz", DBNull.Value);
            }
            else
            {
                ptb_capnumaz = new SqlParameter("@tb_capnumaz", _tb_capnumaz);
            }
            // Float rather than Decimal, unlike its @tb_cap* neighbours, so the value travels as
            // an 8-byte double.
            ptb_capnumaz.SqlDbType = SqlDbType.Float;
            cmd.Parameters.Add(ptb_capnumaz);

            SqlParameter ptb_dtulvcs;
            if (_tb_dtulvcs == null)
            {
                ptb_dtulvcs = new SqlParameter("@tb_dtulvcs", DBNull.Value);
            }
            else
            {
                ptb_dtulvcs = new SqlParameter("@tb_dtulvcs", _tb_dtulvcs);
            }
            // Datetime, same handling as the other dates.
            ptb_dtulvcs.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulvcs);

            SqlParameter ptb_dtulvat;
            if (_tb_dtulvat == null)
            {
                ptb_dtulvat = new SqlParameter("@tb_dtulvat", DBNull.Value);
            }
            else
            {
                ptb_dtulvat = new SqlParameter("@tb_dtulvat", _tb_dtulvat);
            }
            // Datetime, same handling.
            ptb_dtulvat.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulvat);

            SqlParameter ptb_dtulvng;
            if (_tb_dtulvng == null)
            {
                ptb_dtulvng = new SqlParameter("@tb_dtulvng", DBNull.Value);
            }
            else
            {
                ptb_dtulvng = new SqlParameter("@tb_dtulvng", _tb_dtulvng);
            }
            // Datetime, same handling.
            ptb_dtulvng.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulvng);

            SqlParameter ptb_dtulliqtri;
            if (_tb_dtulliqtri == null)
            {
                ptb_dtulliqtri = new SqlParameter("@tb_dtulliqtri", DBNull.Value);
            }
            else
            {
                ptb_dtulliqtri = new SqlParameter("@tb_dtulliqtri", _tb_dtulliqtri);
            }
            // Datetime, separate from @tb_dtulliq though the names are alike; each reads its own
            // field.
            ptb_dtulliqtri.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulliqtri);

            SqlParameter ptb_dtulcalamm;
            if (_tb_dtulcalamm == null)
            {
                ptb_dtulcalamm = new SqlParameter("@tb_dtulcalamm", DBNull.Value);
            }
            else
            {
                ptb_dtulcalamm = new SqlParameter("@tb_dtulcalamm", _tb_dtulcalamm);
            }
            // Datetime, same handling.
            ptb_dtulcalamm.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulcalamm);

            SqlParameter ptb_dtulcontce;
            if (_tb_dtulcontce == null)
            {
                ptb_dtulcontce = new SqlParameter("@tb_dtulcontce", DBNull.Value);
            }
            else
            {
                ptb_dtulcontce = new SqlParameter("@tb_dtulcontce", _tb_dtulcontce);
            }
            // Datetime, same handling.
            ptb_dtulcontce.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulcontce);

            SqlParameter ptb_dtulregce;
            if (_tb_dtulregce == null)
            {
                ptb_dtulregce = new SqlParameter("@tb_dtulregce", DBNull.Value);
            }
            else
            {
                ptb_dtulregce = new SqlParameter("@tb_dtulregce", _tb_dtulregce);
            }
            // Datetime. It is bound independently of the Int @tb_pgulregce added next.
            ptb_dtulregce.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(ptb_dtulregce);

            SqlParameter ptb_pgulregce;
            if (_tb_pgulregce == null)
            {
                ptb_pgulregce = new SqlParameter("@tb_pgulregce", DBNull.Value);
            }
            else
            {
                ptb_pgulregce = new SqlParameter("@tb_pgulregce", _tb_pgulregce);
            }
            // Int, and the last parameter appended. Any new field needs its own block and a
            // matching @-name in the statement text.
            ptb_pgulregce.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ptb_pgulregce);
        }
    }
}
