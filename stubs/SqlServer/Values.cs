// Stand-in for SQL Server: value conversions between T-SQL types and the SQLite storage used here
// (datetimes are stored as text 'yyyy-MM-dd HH:mm:ss.fff', bits as 0/1, decimals as REAL).
using System.Globalization;

namespace SqlServerStandIn;

enum ColKind { Int, BigInt, SmallInt, TinyInt, Bit, Float, Real, DateTime, Decimal, Money, NVarChar, NVarCharMax, VarBinary, VarBinaryMax, Guid }

sealed class ResultColumn
{
    public string Name;
    public ColKind Kind;
    public int Precision = 18, Scale;
    public int MaxBytes = 8000;
}

static class Values
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

    public static string DateToText(DateTime d) => d.ToString(DateFormat, Inv);

    public static long ToLong(object v) => v switch
    {
        long l => l,
        int i => i,
        double d => (long)Math.Truncate(d),
        bool b => b ? 1 : 0,
        string s => ParseLong(s),
        _ => Convert.ToInt64(v, Inv)
    };

    static long ParseLong(string s)
    {
        s = s.Trim();
        if (long.TryParse(s, NumberStyles.Integer, Inv, out var l)) return l;
        if (double.TryParse(s, NumberStyles.Float, Inv, out var d) && s.Contains('.') == false) return (long)d;
        throw new SqlError(245, $"Conversion failed when converting the nvarchar value '{s}' to data type int.");
    }

    public static double ToDouble(object v) => v switch
    {
        long l => l,
        double d => d,
        string s => double.TryParse(s.Trim(), NumberStyles.Float, Inv, out var r) ? r
            : throw new SqlError(8114, $"Error converting data type nvarchar to float."),
        bool b => b ? 1 : 0,
        _ => Convert.ToDouble(v, Inv)
    };

    public static decimal ToDecimal(object v)
    {
        try { return v is double d ? (decimal)d : v is long l ? l : Convert.ToDecimal(ToDouble(v)); }
        catch (OverflowException) { throw new SqlError(8115, "Arithmetic overflow error converting expression to data type numeric."); }
    }

    /// <summary>
    /// A string that is neither "true" nor a whole number gives false here, "abc" included, unlike
    /// SQL Server, which raises a conversion error for such a string.
    /// </summary>
    public static bool ToBool(object v) => v switch
    {
        long l => l != 0,
        double d => d != 0,
        string s => s.Equals("true", StringComparison.OrdinalIgnoreCase) || (long.TryParse(s, out var n) && n != 0),
        _ => Convert.ToBoolean(v)
    };

    public static string ToText(object v) => v switch
    {
        null => null,
        string s => s,
        long l => l.ToString(Inv),
        double d => FormatFloat(d),
        byte[] b => Convert.ToHexString(b),
        _ => Convert.ToString(v, Inv)
    };

    public static string FormatFloat(double d)
    {
        if (d == Math.Floor(d) && Math.Abs(d) < 1e15) return ((long)d).ToString(Inv);
        return d.ToString("0.##############", Inv);
    }

    static readonly string[] DateFormats =
    {
        "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.f", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.fffffff", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm",
        "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.ffffff",
    };

    // text to datetime the way SQL Server reads it (us_english: month/day/year for slashed forms unless a style says)
    public static bool TryParseDate(string s, int style, out DateTime d)
    {
        s = s.Trim();
        if (DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.None, out d)) return true;
        string[] fmts = style switch
        {
            103 or 3 => new[] { "d/M/yyyy", "d/M/yyyy H:m:s", "d/M/yyyy H:m", "d/M/yy", "d/M/yyyy H:m:s.fff" },
            105 or 5 => new[] { "d-M-yyyy", "d-M-yy" },
            104 or 4 => new[] { "d.M.yyyy", "d.M.yy" },
            111 or 11 => new[] { "yyyy/M/d", "yy/M/d" },
            112 or 12 => new[] { "yyyyMMdd", "yyMMdd" },
            _ => new[] { "M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy H:m", "M/d/yyyy h:m:s tt", "M/d/yyyy H:m:s.fff", "M-d-yyyy", "M.d.yyyy", "MMM d yyyy h:mmtt", "MMM d yyyy", "d MMM yyyy", "yyyy-M-d", "yyyy-M-d H:m:s" }
        };
        return DateTime.TryParseExact(s, fmts, Inv, DateTimeStyles.AllowWhiteSpaces, out d);
    }

    public static DateTime ToDate(object v, int style = 0)
    {
        switch (v)
        {
            case string s:
                if (TryParseDate(s, style, out var d)) return d;
                throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
            case long l: return new DateTime(1900, 1, 1).AddDays(l);
            case double x: return new DateTime(1900, 1, 1).AddDays(x);
            case DateTime dt: return dt;
        }
        throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
    }

    public static bool LooksLikeStoredDate(string s) =>
        s.Length == 23 && s[4] == '-' && s[7] == '-' && s[10] == ' ' && s[13] == ':' && s[19] == '.' && char.IsDigit(s[0]);

    // coerce a value to a T-SQL type (DECLARE'd variables, CAST/CONVERT)
    public static object Coerce(object v, string type, int style = 0)
    {
        if (v == null || v is DBNull) return null;
        var (baseType, len, scale) = SplitType(type);
        switch (baseType)
        {
            case "int": case "bigint": case "smallint": case "tinyint": case "integer":
                if (v is string si && si.Trim().Length == 0) return 0L;
                if (v is string sd && LooksLikeStoredDate(sd)) return (long)(ToDate(sd) - new DateTime(1900, 1, 1)).TotalDays;
                return ToLong(v);
            case "bit": return ToBool(v) ? 1L : 0L;
            case "float": case "real": return ToDouble(v);
            case "decimal": case "numeric": case "money": case "smallmoney":
            {
                double d = ToDouble(v);
                int sc = baseType.EndsWith("money") ? 4 : (len < 0 ? 0 : scale);
                // No precision check: a value with more integer digits than the declared precision
                // comes back rounded, where SQL Server raises arithmetic overflow error 8115.
                return Math.Round(d, Math.Min(sc, 15), MidpointRounding.AwayFromZero);
            }
            case "datetime": case "smalldatetime": case "datetime2": case "datetimeoffset":
                return DateToText(ToDate(v, style));
            case "date":
                // The text keeps a 00:00:00.000 time, where a SQL Server date value has no time
                // part and converts to text as yyyy-MM-dd.
                return DateToText(ToDate(v, style).Date);
            case "time":
                return v is string ts && TimeSpan.TryParse(ts, out var t) ? t.ToString() : ToDate(v, style).TimeOfDay.ToString();
            case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname":
            {
                string s = v is string str && LooksLikeStoredDate(str) ? FormatDate(ToDate(str), style) : ToText(v);
                // Up to 14 decimals are kept, unlike SQL Server, whose style 0 for float keeps at
                // most 6 digits and switches to scientific notation.
                if (v is double dd && style == 0) s = FormatFloat(dd);
                // With no length, 30 matches SQL Server's default for CAST and CONVERT, but a
                // DECLARE'd variable of these types with no length holds only 1 character in SQL
                // Server.
                int max = len == -2 ? int.MaxValue : len < 0 ? 30 : len;
                if (s.Length > max) s = s.Substring(0, max);
                if ((baseType == "char" || baseType == "nchar") && len > 0 && s.Length < len) s = s.PadRight(len);
                return s;
            }
            case "uniqueidentifier": case "geometry": case "geography": case "xml": return ToText(v);
            case "varbinary": case "binary": case "image":
            {
                byte[] b = v switch
                {
                    byte[] raw => raw,
                    long l => BitConverter.GetBytes(l).Reverse().ToArray(),
                    string g when Guid.TryParse(g, out var guid) => guid.ToByteArray(),
                    _ => System.Text.Encoding.Unicode.GetBytes(ToText(v))
                };
                return len > 0 && b.Length > len ? b.Take(len).ToArray() : b;
            }
        }
        throw new SqlError(243, $"Type {type} is not a defined system type.");
    }

    /// <summary>
    /// The default style drops the second space before a one-digit day, while SQL Server pads the
    /// day to two characters ("Jan  1 2020 12:00AM").
    /// </summary>
    public static string FormatDate(DateTime d, int style) => style switch
    {
        101 => d.ToString("MM/dd/yyyy", Inv),
        1 => d.ToString("MM/dd/yy", Inv),
        103 => d.ToString("dd/MM/yyyy", Inv),
        3 => d.ToString("dd/MM/yy", Inv),
        104 => d.ToString("dd.MM.yyyy", Inv),
        105 => d.ToString("dd-MM-yyyy", Inv),
        106 => d.ToString("dd MMM yyyy", Inv),
        108 or 8 or 24 => d.ToString("HH:mm:ss", Inv),
        110 => d.ToString("MM-dd-yyyy", Inv),
        111 => d.ToString("yyyy/MM/dd", Inv),
        112 => d.ToString("yyyyMMdd", Inv),
        23 => d.ToString("yyyy-MM-dd", Inv),
        20 or 120 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv),
        21 or 121 or 25 => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv),
        126 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv),
        114 => d.ToString("HH:mm:ss:fff", Inv),
        _ => d.ToString("MMM d yyyy h:mmtt", Inv).Replace("  ", " ")
    };

    // a SQLite column type written by Session.SqliteType ("nvarchar_50", "decimal_real_18_2") back to T-SQL
    public static string FromStorageName(string t)
    {
        t = t.ToLowerInvariant().Replace("_real", "").Replace("_text", "");
        var parts = t.Split('_');
        if (parts.Length >= 2 && (int.TryParse(parts[1], out _) || parts[1] == "max")) return parts[0] + "(" + string.Join(",", parts.Skip(1)) + ")";
        return t;
    }

    // "nvarchar(50)" -> (nvarchar, 50, 0); max -> -2; none -> -1
    public static (string, int, int) SplitType(string type)
    {
        type = type.Trim().ToLowerInvariant();
        int p = type.IndexOf('(');
        if (p < 0) return (type, -1, 0);
        string b = type.Substring(0, p).Trim();
        var args = type.Substring(p + 1).TrimEnd(')').Split(',');
        int len = args[0].Trim() == "max" ? -2 : int.Parse(args[0].Trim(), Inv);
        int sc = args.Length > 1 ? int.Parse(args[1].Trim(), Inv) : 0;
        return (b, len, sc);
    }

    // the result column for a T-SQL type name (declared type or a CAST target)
    public static ResultColumn ColumnFor(string type, string name)
    {
        var c = new ResultColumn { Name = name };
        var (b, len, sc) = SplitType(FromStorageName(type));
        switch (b)
        {
            case "int": case "integer": case "int4": c.Kind = ColKind.Int; break;
            case "bigint": c.Kind = ColKind.BigInt; break;
            case "smallint": c.Kind = ColKind.SmallInt; break;
            case "tinyint": c.Kind = ColKind.TinyInt; break;
            case "bit": c.Kind = ColKind.Bit; break;
            case "float": case "double": c.Kind = ColKind.Float; break;
            case "real": c.Kind = ColKind.Real; break;
            case "datetime": case "smalldatetime": case "datetime2": case "date": case "datetimeoffset": c.Kind = ColKind.DateTime; break;
            case "decimal": case "numeric": c.Kind = ColKind.Decimal; c.Precision = len > 0 ? len : 18; c.Scale = len > 0 ? sc : 0; break;
            case "money": case "smallmoney": c.Kind = ColKind.Money; break;
            case "uniqueidentifier": c.Kind = ColKind.Guid; break;
            case "varbinary": case "binary": case "image": case "blob": c.Kind = len == -2 || b == "image" || b == "blob" ? ColKind.VarBinaryMax : ColKind.VarBinary; break;
            case "nvarchar": case "varchar": case "nchar": case "char": case "sysname":
                c.Kind = len == -2 ? ColKind.NVarCharMax : ColKind.NVarChar;
                c.MaxBytes = len > 0 ? Math.Min(len * 2, 8000) : 8000; break;
            case "text": case "ntext": case "xml": case "geometry": case "geography": c.Kind = ColKind.NVarCharMax; break;
            case "time": c.Kind = ColKind.NVarChar; c.MaxBytes = 32; break;
            default: return null;
        }
        return c;
    }
}
