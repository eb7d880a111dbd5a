// Stand-in for SQL Server: T-SQL's built-in functions and operators, registered as SQLite functions (tsql_*)
// on each connection. Text compares without regard to case, as SQL Server's default collation does.
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

static class Functions
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly CultureInfo En = CultureInfo.GetCultureInfo("en-US");

    static bool IsNumber(object v) => v is long || v is double;

    static object Num(string s)
    {
        s = s.Trim();
        if (long.TryParse(s, NumberStyles.Integer, Inv, out var l)) return l;
        if (double.TryParse(s, NumberStyles.Float, Inv, out var d)) return d;
        throw new SqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type int.");
    }

    public static object Add(object a, object b)
    {
        if (a == null || b == null) return null;
        if (a is string sa && b is string sb) return sa + sb;
        if (a is string da && Values.LooksLikeStoredDate(da) && IsNumber(b)) return Values.DateToText(Values.ToDate(da).AddDays(Values.ToDouble(b)));
        if (b is string db && Values.LooksLikeStoredDate(db) && IsNumber(a)) return Values.DateToText(Values.ToDate(db).AddDays(Values.ToDouble(a)));
        if (a is string) a = Num((string)a);
        if (b is string) b = Num((string)b);
        if (a is long la && b is long lb) return la + lb;
        return Values.ToDouble(a) + Values.ToDouble(b);
    }

    public static object Sub(object a, object b)
    {
        if (a == null || b == null) return null;
        if (a is string da && Values.LooksLikeStoredDate(da))
        {
            if (b is string db2 && Values.LooksLikeStoredDate(db2)) return Values.DateToText(new DateTime(1900, 1, 1) + (Values.ToDate(da) - Values.ToDate(db2)));
            return Values.DateToText(Values.ToDate(da).AddDays(-Values.ToDouble(b is string s ? Num(s) : b)));
        }
        if (a is string) a = Num((string)a);
        if (b is string) b = Num((string)b);
        if (a is long la && b is long lb) return la - lb;
        return Values.ToDouble(a) - Values.ToDouble(b);
    }

    // binary values in arithmetic are read as big-endian integers, as SQL Server converts them
    static object FromBinary(object v) => v is byte[] b ? b.TakeLast(8).Aggregate(0L, (acc, x) => (acc << 8) | x) : v;

    static object Mod(object a, object b)
    {
        a = FromBinary(a); b = FromBinary(b);
        if (a == null || b == null) return null;
        if (a is string) a = Num((string)a);
        if (b is string) b = Num((string)b);
        if (a is long la && b is long lb)
        {
            if (lb == 0) throw new SqlError(8134, "Divide by zero error encountered.");
            return la % lb;
        }
        return Values.ToDouble(a) % Values.ToDouble(b);
    }

    static object Div(object a, object b)
    {
        if (a == null || b == null) return null;
        if (a is string) a = Num((string)a);
        if (b is string) b = Num((string)b);
        if (a is long la && b is long lb)
        {
            if (lb == 0) throw new SqlError(8134, "Divide by zero error encountered.");
            return la / lb;
        }
        double d = Values.ToDouble(b);
        if (d == 0) throw new SqlError(8134, "Divide by zero error encountered.");
        return Values.ToDouble(a) / d;
    }

    static string Part(string p) => p switch
    {
        "yy" or "yyyy" or "year" => "year",
        "qq" or "q" or "quarter" => "quarter",
        "mm" or "m" or "month" => "month",
        "dy" or "y" or "dayofyear" => "dayofyear",
        "dd" or "d" or "day" => "day",
        "wk" or "ww" or "week" => "week",
        "dw" or "w" or "weekday" => "weekday",
        "hh" or "hour" => "hour",
        "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second",
        "ms" or "millisecond" => "millisecond",
        "iso_week" or "isowk" or "isoww" => "iso_week",
        _ => throw new SqlError(155, $"'{p}' is not a recognized datepart option.")
    };

    static object DateAdd(string part, object n, object d)
    {
        if (n == null || d == null) return null;
        var dt = Values.ToDate(d);
        double k = Values.ToDouble(n);
        int ki = (int)Math.Truncate(k);
        dt = Part(part) switch
        {
            "year" => dt.AddYears(ki),
            "quarter" => dt.AddMonths(3 * ki),
            "month" => dt.AddMonths(ki),
            "dayofyear" or "day" or "weekday" => dt.AddDays(ki),
            "week" => dt.AddDays(7 * ki),
            "hour" => dt.AddHours(ki),
            "minute" => dt.AddMinutes(ki),
            "second" => dt.AddSeconds(ki),
            "millisecond" => dt.AddMilliseconds(ki),
            _ => throw new SqlError(9810, $"The datepart {part} is not supported by date function dateadd.")
        };
        return Values.DateToText(dt);
    }

    static object DateDiff(string part, object a, object b)
    {
        if (a == null || b == null) return null;
        var x = Values.ToDate(a); var y = Values.ToDate(b);
        return Part(part) switch
        {
            "year" => (long)(y.Year - x.Year),
            "quarter" => (long)((y.Year * 4 + (y.Month - 1) / 3) - (x.Year * 4 + (x.Month - 1) / 3)),
            "month" => (long)(y.Year * 12 + y.Month - x.Year * 12 - x.Month),
            "dayofyear" or "day" or "weekday" => (long)(y.Date - x.Date).TotalDays,
            "week" => (long)Math.Floor((y.Date.AddDays(-(int)y.DayOfWeek) - x.Date.AddDays(-(int)x.DayOfWeek)).TotalDays / 7),
            "hour" => (long)Math.Floor((Trunc(y, TimeSpan.TicksPerHour) - Trunc(x, TimeSpan.TicksPerHour)).TotalHours),
            "minute" => (long)Math.Floor((Trunc(y, TimeSpan.TicksPerMinute) - Trunc(x, TimeSpan.TicksPerMinute)).TotalMinutes),
            "second" => (long)Math.Floor((Trunc(y, TimeSpan.TicksPerSecond) - Trunc(x, TimeSpan.TicksPerSecond)).TotalSeconds),
            "millisecond" => (long)(y - x).TotalMilliseconds,
            _ => throw new SqlError(9810, $"The datepart {part} is not supported by date function datediff.")
        };
    }

    static DateTime Trunc(DateTime d, long ticks) => new(d.Ticks - d.Ticks % ticks);

    static object DatePart(string part, object d, long dateFirst)
    {
        if (d == null) return null;
        var dt = Values.ToDate(d);
        return Part(part) switch
        {
            "year" => (long)dt.Year,
            "quarter" => (long)((dt.Month - 1) / 3 + 1),
            "month" => (long)dt.Month,
            "dayofyear" => (long)dt.DayOfYear,
            "day" => (long)dt.Day,
            "week" => (long)((dt.DayOfYear - 1 + ((int)new DateTime(dt.Year, 1, 1).DayOfWeek - (int)(dateFirst % 7) + 7) % 7) / 7 + 1),
            "weekday" => (long)(((int)dt.DayOfWeek - (int)(dateFirst % 7) + 7) % 7 + 1),
            "hour" => (long)dt.Hour,
            "minute" => (long)dt.Minute,
            "second" => (long)dt.Second,
            "millisecond" => (long)dt.Millisecond,
            "iso_week" => (long)ISOWeek.GetWeekOfYear(dt),
            _ => throw new SqlError(155, $"'{part}' is not a recognized datepart option.")
        };
    }

    static object DateName(string part, object d, long dateFirst)
    {
        if (d == null) return null;
        var dt = Values.ToDate(d);
        return Part(part) switch
        {
            "month" => En.DateTimeFormat.GetMonthName(dt.Month),
            "weekday" => En.DateTimeFormat.GetDayName(dt.DayOfWeek),
            _ => Values.ToText(DatePart(part, d, dateFirst))
        };
    }

    static object Convert(string type, object v, long style, bool tryOnly)
    {
        try
        {
            if (v is string s && s.Length == 0)
            {
                var (b, _, _) = Values.SplitType(type);
                if (b is "int" or "bigint" or "smallint" or "tinyint" or "bit") return 0L;
                if (b is "datetime" or "smalldatetime" or "date") return Values.DateToText(new DateTime(1900, 1, 1));
            }
            return Values.Coerce(v, type, (int)style);
        }
        catch (SqlError) when (tryOnly) { return null; }
    }

    static int CharIndex(string find, string s, long start)
    {
        if (find == null || s == null) return 0;
        int from = (int)Math.Max(0, start - 1);
        if (from > s.Length) return 0;
        return s.IndexOf(find, from, StringComparison.OrdinalIgnoreCase) + 1;
    }

    static string ReplaceCi(string s, string find, string with)
    {
        if (s == null || find == null || with == null) return null;
        if (find.Length == 0) return s;
        var sb = new StringBuilder();
        int i = 0;
        while (true)
        {
            int j = s.IndexOf(find, i, StringComparison.OrdinalIgnoreCase);
            if (j < 0) { sb.Append(s, i, s.Length - i); break; }
            sb.Append(s, i, j - i).Append(with);
            i = j + find.Length;
        }
        return sb.ToString();
    }

    static readonly Dictionary<string, System.Text.RegularExpressions.Regex> LikeCache = new();

    // T-SQL LIKE: %, _, [abc], [^abc], without regard to case
    static bool Like(string s, string pattern, string escape)
    {
        if (s == null || pattern == null) return false;
        string key = pattern + "\u0001" + escape;
        System.Text.RegularExpressions.Regex re;
        lock (LikeCache)
        {
            if (!LikeCache.TryGetValue(key, out re))
            {
                var sb = new StringBuilder("^");
                for (int i = 0; i < pattern.Length; i++)
                {
                    char c = pattern[i];
                    if (escape != null && escape.Length > 0 && c == escape[0] && i + 1 < pattern.Length) { sb.Append(System.Text.RegularExpressions.Regex.Escape(pattern[++i].ToString())); continue; }
                    if (c == '%') sb.Append(".*");
                    else if (c == '_') sb.Append('.');
                    else if (c == '[')
                    {
                        int close = pattern.IndexOf(']', i + 1);
                        if (close < 0) { sb.Append("\\["); continue; }
                        string set = pattern.Substring(i + 1, close - i - 1);
                        bool neg = set.StartsWith("^");
                        if (neg) set = set.Substring(1);
                        sb.Append('[').Append(neg ? "^" : "").Append(set.Replace("\\", "\\\\")).Append(']');
                        i = close;
                    }
                    else sb.Append(System.Text.RegularExpressions.Regex.Escape(c.ToString()));
                }
                sb.Append('$');
                re = new System.Text.RegularExpressions.Regex(sb.ToString(), System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline | System.Text.RegularExpressions.RegexOptions.CultureInvariant);
                if (LikeCache.Count > 5000) LikeCache.Clear();
                LikeCache[key] = re;
            }
        }
        return re.IsMatch(s.TrimEnd(' ')) || re.IsMatch(s);
    }

    static object Round(object v, long digits, long truncate)
    {
        if (v == null) return null;
        if (v is string s) v = Num(s);
        if (v is long l)
        {
            if (digits >= 0) return l;
            long f = (long)Math.Pow(10, -digits);
            return truncate != 0 ? l / f * f : (long)Math.Round((double)l / f, MidpointRounding.AwayFromZero) * f;
        }
        double d = Values.ToDouble(v);
        if (digits >= 0)
        {
            int dg = (int)Math.Min(digits, 15);
            if (truncate != 0) { double f = Math.Pow(10, dg); return Math.Truncate(d * f) / f; }
            return Math.Round((double)(decimal)d, dg, MidpointRounding.AwayFromZero);
        }
        double g = Math.Pow(10, -digits);
        return truncate != 0 ? Math.Truncate(d / g) * g : Math.Round(d / g, MidpointRounding.AwayFromZero) * g;
    }

    static string Str(object v, long len, long dec)
    {
        if (v == null) return null;
        string s = Math.Round(Values.ToDouble(v), (int)dec, MidpointRounding.AwayFromZero).ToString("F" + dec, Inv);
        if (s.Length > len) return new string('*', (int)len);
        return s.PadLeft((int)len);
    }

    static string Format(object v, string fmt, string culture)
    {
        if (v == null) return null;
        var ci = culture != null ? CultureInfo.GetCultureInfo(culture) : En;
        if (v is string s && Values.LooksLikeStoredDate(s)) return Values.ToDate(s).ToString(fmt, ci);
        if (v is long l) return l.ToString(fmt, ci);
        return Values.ToDouble(v).ToString(fmt, ci);
    }

    static object Avg(List<object> vals)
    {
        if (vals.Count == 0) return null;
        if (vals.All(v => v is long)) return vals.Sum(v => (long)v) / vals.Count;
        return vals.Average(Values.ToDouble);
    }

    static object TextArg(object v) => v is string ? v : Values.ToText(v);
    static string T(object v) => Values.ToText(v);

    public static void Register(SqliteConnection c)
    {
        // SQL Server's default collation: case-insensitive, accent-sensitive, in dictionary order
        c.CreateCollation("TSQL", (a, b) => string.Compare(a, b, CultureInfo.InvariantCulture, CompareOptions.IgnoreCase));
        c.CreateFunction<object, object, object>("tsql_add", Add, true);
        c.CreateFunction<object, object, object>("tsql_sub", Sub, true);
        c.CreateFunction<object, object, object>("tsql_div", Div, true);
        c.CreateFunction<object, object, object>("tsql_mod", Mod, true);
        c.CreateFunction("tsql_getdate", () => Values.DateToText(DateTime.Now), false);
        c.CreateFunction("tsql_getutcdate", () => Values.DateToText(DateTime.UtcNow), false);
        c.CreateFunction<string, object, object, object>("tsql_dateadd", DateAdd, true);
        c.CreateFunction<string, object, object, object>("tsql_datediff", DateDiff, true);
        c.CreateFunction<string, object, long, object>("tsql_datepart", DatePart, true);
        c.CreateFunction<string, object, long, object>("tsql_datename", DateName, true);
        c.CreateFunction<string, object, long, object>("tsql_convert", (t, v, s) => Convert(t, v, s, false), true);
        c.CreateFunction<string, object, long, object>("tsql_tryconvert", (t, v, s) => Convert(t, v, s, true), true);
        c.CreateFunction<object, object, object>("tsql_charindex", (f, s) => f == null || s == null ? null : (object)(long)CharIndex(T(f), T(s), 1), true);
        c.CreateFunction<object, object, long, object>("tsql_charindex", (f, s, st) => f == null || s == null ? null : (object)(long)CharIndex(T(f), T(s), st), true);
        c.CreateFunction<object, object, object>("tsql_patindex", (p, s) => p == null || s == null ? null : (object)(long)PatIndex(T(p), T(s)), true);
        c.CreateFunction<object, object>("tsql_len", v => v == null ? null : (object)(long)T(v).TrimEnd(' ').Length, true);
        c.CreateFunction<object, object>("tsql_datalength", v => v == null ? null : v is byte[] b ? b.Length : (object)(long)(T(v).Length * 2), true);
        c.CreateFunction<object, object, object>("tsql_left", (v, n) => v == null || n == null ? null : T(v).Substring(0, (int)Math.Min(Math.Max(0, Values.ToLong(n)), T(v).Length)), true);
        c.CreateFunction<object, object, object>("tsql_right", (v, n) => { if (v == null || n == null) return null; var s = T(v); int k = (int)Math.Min(Math.Max(0, Values.ToLong(n)), s.Length); return s.Substring(s.Length - k); }, true);
        c.CreateFunction<object, object, object, object>("tsql_substring", (v, st, n) =>
        {
            if (v == null || st == null || n == null) return null;
            var s = T(v); long a = Values.ToLong(st), len = Values.ToLong(n);
            if (len < 0) throw new SqlError(537, "Invalid length parameter passed to the LEFT or SUBSTRING function.");
            long from = Math.Max(a, 1), to = Math.Min(a + len, s.Length + 1);
            return to <= from ? "" : s.Substring((int)from - 1, (int)(to - from));
        }, true);
        c.CreateFunction<object, object, object, object>("tsql_replace", (s, f, w) => ReplaceCi(T(s), T(f), T(w)), true);
        c.CreateFunction<object, object>("tsql_upper", v => v == null ? null : T(v).ToUpperInvariant(), true);
        c.CreateFunction<object, object>("tsql_lower", v => v == null ? null : T(v).ToLowerInvariant(), true);
        c.CreateFunction<object, object>("tsql_ltrim", v => v == null ? null : T(v).TrimStart(' '), true);
        c.CreateFunction<object, object>("tsql_rtrim", v => v == null ? null : T(v).TrimEnd(' '), true);
        c.CreateFunction<object, object>("tsql_trim", v => v == null ? null : T(v).Trim(' '), true);
        c.CreateFunction<object, object>("tsql_reverse", v => v == null ? null : new string(T(v).Reverse().ToArray()), true);
        c.CreateFunction<object, object>("tsql_str", v => Str(v, 10, 0), true);
        c.CreateFunction<object, long, object>("tsql_str", (v, l) => Str(v, l, 0), true);
        c.CreateFunction<object, long, long, object>("tsql_str", Str, true);
        c.CreateFunction<object, object>("tsql_space", n => n == null ? null : new string(' ', (int)Math.Max(0, Values.ToLong(n))), true);
        c.CreateFunction<object, object, object>("tsql_replicate", (s, n) => s == null || n == null ? null : string.Concat(Enumerable.Repeat(T(s), (int)Math.Max(0, Values.ToLong(n)))), true);
        c.CreateFunction<object, object, object, object, object>("tsql_stuff", (s, st, n, w) =>
        {
            if (s == null || st == null || n == null) return null;
            var str = T(s); int a = (int)Values.ToLong(st) - 1, len = (int)Values.ToLong(n);
            if (a < 0 || a > str.Length) return null;
            len = Math.Min(len, str.Length - a);
            return str.Remove(a, len).Insert(a, T(w) ?? "");
        }, true);
        c.CreateFunction<object, long, object>("tsql_round", (v, d) => Round(v, d, 0), true);
        c.CreateFunction<object, long, long, object>("tsql_round", Round, true);
        c.CreateFunction<object, object>("tsql_floor", v => v == null ? null : v is long ? v : Math.Floor(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_ceiling", v => v == null ? null : v is long ? v : Math.Ceiling(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_abs", v => { v = FromBinary(v); return v == null ? null : v is long l ? (object)Math.Abs(l) : Math.Abs(Values.ToDouble(v)); }, true);
        c.CreateFunction<object, object>("tsql_sign", v => v == null ? null : v is long l ? (object)(long)Math.Sign(l) : (double)Math.Sign(Values.ToDouble(v)), true);
        c.CreateFunction<object, object, object>("tsql_power", (a, b) => a == null || b == null ? null : a is long la && b is long lb && lb >= 0 ? (object)(long)Math.Pow(la, lb) : Math.Pow(Values.ToDouble(a), Values.ToDouble(b)), true);
        c.CreateFunction<object, object>("tsql_square", v => v == null ? null : Math.Pow(Values.ToDouble(v), 2), true);
        c.CreateFunction<object, object>("tsql_sqrt", v => v == null ? null : Math.Sqrt(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_exp", v => v == null ? null : Math.Exp(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_log", v => v == null ? null : Math.Log(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_log10", v => v == null ? null : Math.Log10(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_cos", v => v == null ? null : Math.Cos(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_sin", v => v == null ? null : Math.Sin(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_tan", v => v == null ? null : Math.Tan(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_acos", v => v == null ? null : Math.Acos(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_asin", v => v == null ? null : Math.Asin(Values.ToDouble(v)), true);
        c.CreateFunction<object, object>("tsql_atan", v => v == null ? null : Math.Atan(Values.ToDouble(v)), true);
        c.CreateFunction<object, object, object>("tsql_atn2", (a, b) => a == null || b == null ? null : Math.Atan2(Values.ToDouble(a), Values.ToDouble(b)), true);
        c.CreateFunction<object, object>("tsql_radians", v => v == null ? null : Values.ToDouble(v) * Math.PI / 180, true);
        c.CreateFunction<object, object>("tsql_degrees", v => v == null ? null : Values.ToDouble(v) * 180 / Math.PI, true);
        c.CreateFunction("tsql_pi", () => Math.PI, true);
        c.CreateFunction("tsql_rand", () => Random.Shared.NextDouble(), false);
        c.CreateFunction("tsql_newid", () => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        c.CreateFunction("tsql_concat", (object[] args) => string.Concat(args.Select(a => a == null || a is DBNull ? "" : T(a))), true);
        c.CreateFunction("tsql_concat_ws", (object[] args) => string.Join(T(args[0]), args.Skip(1).Where(a => a != null && a is not DBNull).Select(T)), true);
        c.CreateFunction("tsql_choose", (object[] args) => { long i = Values.ToLong(args[0]); return i >= 1 && i < args.Length ? args[i] : null; }, true);
        c.CreateFunction<object, object>("tsql_ascii", v => v == null || T(v).Length == 0 ? null : (object)(long)T(v)[0], true);
        c.CreateFunction<object, object>("tsql_unicode", v => v == null || T(v).Length == 0 ? null : (object)(long)T(v)[0], true);
        c.CreateFunction<object, object>("tsql_char", v => v == null ? null : ((char)Values.ToLong(v)).ToString(), true);
        c.CreateFunction<object, object>("tsql_nchar", v => v == null ? null : ((char)Values.ToLong(v)).ToString(), true);
        c.CreateFunction<object, object>("tsql_quotename", v => v == null ? null : "[" + T(v).Replace("]", "]]") + "]", true);
        c.CreateFunction<object, object>("tsql_isnumeric", v => v == null ? 0L : v is long || v is double ? 1L : double.TryParse(T(v), NumberStyles.Any, Inv, out _) ? 1L : 0L, true);
        c.CreateFunction<object, object>("tsql_isdate", v => v != null && (v is string s) && Values.TryParseDate(s, 0, out _) ? 1L : 0L, true);
        c.CreateFunction<object, object>("tsql_eomonth", v => { if (v == null) return null; var d = Values.ToDate(v); return Values.DateToText(new DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month))); }, true);
        c.CreateFunction<object, object, object>("tsql_eomonth", (v, n) => { if (v == null) return null; var d = Values.ToDate(v).AddMonths((int)Values.ToLong(n)); return Values.DateToText(new DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month))); }, true);
        c.CreateFunction<long, long, long, object>("tsql_datefromparts", (y, m, d) => Values.DateToText(new DateTime((int)y, (int)m, (int)d)), true);
        c.CreateFunction<object, string, object>("tsql_format", (v, f) => Format(v, f, null), true);
        c.CreateFunction<object, string, string, object>("tsql_format", Format, true);
        c.CreateFunction<object, object, object>("tsql_like", (p, s) => p == null || s == null ? null : Like(T(s), T(p), null) ? 1L : 0L, true);
        c.CreateFunction<object, object, object, object>("tsql_like", (p, s, e) => p == null || s == null ? null : Like(T(s), T(p), T(e)) ? 1L : 0L, true);
        c.CreateFunction<object, object, object>("tsql_xmlnodes", (x, path) => x == null ? null : XmlNodes(T(x), T(path)), true);
        c.CreateFunction<object, object, string, object>("tsql_xmlvalue", (v, path, type) => v == null ? null : Values.Coerce(T(path) == "." ? T(v) : throw new SqlError(9400, "XQuery path not handled: " + T(path)), type), true);
        // administracionOnline.dbo.padleft(text, pad character, length)
        c.CreateFunction<object, object, object, object>("udf_padleft", (v, ch, n) => v == null ? null : T(v).PadLeft((int)Values.ToLong(n), (T(ch) ?? " ").FirstOrDefault(' ')), true);
        // administracionOnline.dbo.getcolor(row number): a colour a row, hues a golden angle apart so that neighbours differ
        c.CreateFunction<object, object>("udf_getcolor", n => n == null ? null : ColorOf(Values.ToLong(n)), true);
        // each group starts from the null seed (a seed object would be shared by every group and every query)
        c.CreateAggregate("tsql_avg", (List<object>)null, (List<object> acc, object v) => { acc ??= new List<object>(); if (v != null) acc.Add(v); return acc; }, acc => Avg(acc ?? new List<object>()), true);
        // geometry::UnionAggregate(geom): the union of the group's shapes (well-known text), by NetTopologySuite
        c.CreateAggregate("tsql_geomunion", (List<string>)null, (List<string> acc, object v) => { acc ??= new List<string>(); if (v != null) acc.Add(T(v)); return acc; }, acc => UnionOf(acc), true);
    }

    static object UnionOf(List<string> wkts)
    {
        if (wkts == null || wkts.Count == 0) return null;
        var reader = new NetTopologySuite.IO.WKTReader();
        var shapes = new List<NetTopologySuite.Geometries.Geometry>();
        foreach (var w in wkts)
        {
            try { shapes.Add(reader.Read(w)); }
            catch (Exception e) when (e is NetTopologySuite.IO.ParseException or ArgumentException or FormatException)
            { throw new SqlError(6522, "A .NET Framework error occurred during execution of user-defined routine or aggregate \"geometry\": " + e.Message); }
        }
        var union = NetTopologySuite.Operation.Union.UnaryUnionOp.Union(shapes);
        return new NetTopologySuite.IO.WKTWriter().Write(union);
    }

    static string ColorOf(long n)
    {
        double h = (n * 137.508) % 360 / 60, s = 0.6, v = 0.9;
        double c = v * s, x = c * (1 - Math.Abs(h % 2 - 1)), m = v - c;
        var (r, g, b) = ((int)h) switch { 0 => (c, x, 0.0), 1 => (x, c, 0.0), 2 => (0.0, c, x), 3 => (0.0, x, c), 4 => (x, 0.0, c), _ => (c, 0.0, x) };
        int B(double d) => (int)Math.Round((d + m) * 255);
        return $"#{B(r):X2}{B(g):X2}{B(b):X2}";
    }

    // the string values of the elements that a simple path ('/M', 'M', '/a/b') selects, as a JSON array
    static string XmlNodes(string xml, string path)
    {
        System.Xml.Linq.XElement root;
        try { root = System.Xml.Linq.XElement.Parse("<__root>" + xml + "</__root>"); }
        catch (System.Xml.XmlException e) { throw new SqlError(9400, "XML parsing: " + e.Message); }
        IEnumerable<System.Xml.Linq.XElement> cur = new[] { root };
        foreach (var step in path.Split('/', StringSplitOptions.RemoveEmptyEntries)) cur = cur.SelectMany(e => e.Elements(step));
        return System.Text.Json.JsonSerializer.Serialize(cur.Select(e => e.Value).ToArray());
    }

    static int PatIndex(string pattern, string s)
    {
        string p = pattern.Trim('%');
        for (int i = 0; i < s.Length; i++)
            for (int j = i + 1; j <= s.Length; j++)
                if (Like(s.Substring(i, j - i), p, null)) return i + 1;
        return 0;
    }
}
