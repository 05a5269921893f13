// Stands in for: SQL Server's built-in functions that SQLite lacks (registered on every SQLite connection).
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

public static class Functions
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

    static bool Null(object o) => o == null || o is DBNull;
    static string S(object o) => Null(o) ? null : o is double d ? d.ToString("R", Inv) : Convert.ToString(o, Inv);
    static bool Num(object o) => o is long || o is double || o is int || o is decimal;

    public static bool TryDate(object o, out DateTime d, int style = 0)
    {
        d = default;
        if (Null(o)) return false;
        if (o is DateTime dt) { d = dt; return true; }
        if (o is long ymd && ymd >= 10000101 && ymd <= 99991231 && DateTime.TryParseExact(ymd.ToString(), "yyyyMMdd", Inv, DateTimeStyles.None, out d)) return true;
        if (o is long || o is double) { try { d = new DateTime(1900, 1, 1).AddDays(System.Convert.ToDouble(o)); return true; } catch { return false; } }
        var s = S(o).Trim();
        string[] fmts = style is 103 or 104 or 105 ? new[] { "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "dd.MM.yyyy", "dd-MM-yyyy" } : Array.Empty<string>();
        if (fmts.Length > 0 && DateTime.TryParseExact(s, fmts, Inv, DateTimeStyles.None, out d)) return true;
        if (DateTime.TryParseExact(s, new[] { DateFormat, "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm", "yyyyMMdd HH:mm:ss.fff" }, Inv, DateTimeStyles.None, out d)) return true;
        return DateTime.TryParse(s, Inv, DateTimeStyles.None, out d) || DateTime.TryParse(s, new CultureInfo("es-MX"), DateTimeStyles.None, out d);
    }
    public static string DateText(DateTime d) => d.ToString(DateFormat, Inv);

    static double Dbl(object o) => o switch { long l => l, double d => d, _ => double.TryParse(S(o)?.Trim(), NumberStyles.Float, Inv, out var x) ? x : 0 };

    public static void Register(SqliteConnection c)
    {
        c.CreateFunction("tsql_add", (object[] a) =>
        {
            object x = a[0], y = a[1];
            if (Null(x) || Null(y)) return null;
            if (x is long lx && y is long ly) return (object)(lx + ly);
            if (Num(x) && Num(y)) return Dbl(x) + Dbl(y);
            if (x is string sx && y is string sy) return sx + sy;
            // number + string: SQL Server converts the string to the number when it can
            var str = x is string ? (string)x : (string)y;
            if (double.TryParse(str.Trim(), NumberStyles.Float, Inv, out var v) && !(x is string && y is string))
            {
                var other = x is string ? y : x;
                if (other is long lo && long.TryParse(str.Trim(), out var ls)) return lo + ls;
                return Dbl(other) + v;
            }
            return S(x) + S(y);
        }, true);
        c.CreateFunction("tsql_len", (object[] a) => Null(a[0]) ? null : (object)(long)S(a[0]).TrimEnd(' ').Length, true);
        c.CreateFunction("tsql_newid", (object[] a) => Guid.NewGuid().ToString().ToUpperInvariant(), false);
        c.CreateFunction("tsql_left", (object[] a) => Null(a[0]) ? null : (object)Left(S(a[0]), (int)Dbl(a[1])), true);
        c.CreateFunction("tsql_right", (object[] a) => { if (Null(a[0])) return null; var s = S(a[0]); int n = Math.Max(0, Math.Min(s.Length, (int)Dbl(a[1]))); return (object)s.Substring(s.Length - n); }, true);
        c.CreateFunction("tsql_charindex", (object[] a) =>
        {
            if (Null(a[0]) || Null(a[1])) return null;
            int start = a.Length > 2 && !Null(a[2]) ? Math.Max(1, (int)Dbl(a[2])) : 1; var hay = S(a[1]);
            if (start > hay.Length) return (object)0L;
            return (object)(long)(hay.IndexOf(S(a[0]), start - 1, StringComparison.OrdinalIgnoreCase) + 1);
        }, true);
        // The pattern only loses its outer % signs and is then found as plain text anywhere in the
        // value. SQL Server treats _ and [ ] as wildcards, and a pattern with no leading % must
        // match at the start.
        c.CreateFunction("tsql_patindex", (object[] a) => Null(a[1]) ? null : (object)(long)(S(a[1]).IndexOf(S(a[0]).Trim('%'), StringComparison.OrdinalIgnoreCase) + 1), true);
        c.CreateFunction("tsql_isnumeric", (object[] a) => (object)(Num(a[0]) || (!Null(a[0]) && double.TryParse(S(a[0]).Trim(), NumberStyles.Float, Inv, out _)) ? 1L : 0L), true);
        c.CreateFunction("tsql_replicate", (object[] a) => Null(a[0]) ? null : (object)string.Concat(Enumerable.Repeat(S(a[0]), Math.Max(0, (int)Dbl(a[1])))), true);
        c.CreateFunction("tsql_space", (object[] a) => new string(' ', Math.Max(0, (int)Dbl(a[0]))), true);
        c.CreateFunction("tsql_reverse", (object[] a) => Null(a[0]) ? null : new string(S(a[0]).Reverse().ToArray()), true);
        c.CreateFunction("tsql_stuff", (object[] a) =>
        {
            if (Null(a[0])) return null; var s = S(a[0]); int st = (int)Dbl(a[1]) - 1, n = (int)Dbl(a[2]);
            if (st < 0 || st > s.Length) return null; n = Math.Min(n, s.Length - st);
            return s.Remove(st, n).Insert(st, S(a[3]) ?? "");
        }, true);
        // When the number is wider than the length, this stub returns it whole. SQL Server fills
        // the result with asterisks instead; for example, STR(12345, 3) gives '***'.
        c.CreateFunction("tsql_str", (object[] a) => Null(a[0]) ? null : Dbl(a[0]).ToString("F" + (a.Length > 2 ? (int)Dbl(a[2]) : 0), Inv).PadLeft(a.Length > 1 ? (int)Dbl(a[1]) : 10), true);
        c.CreateFunction("tsql_concat", (object[] a) => string.Concat(a.Select(x => S(x) ?? "")), true);
        c.CreateFunction("tsql_format", (object[] a) =>
        {
            if (Null(a[0])) return null; var f = S(a[1]);
            if (TryDate(a[0], out var d) && !Num(a[0])) return d.ToString(f, Inv);
            return Dbl(a[0]).ToString(f, Inv);
        }, true);
        c.CreateFunction("tsql_square", (object[] a) => Null(a[0]) ? null : (object)(Dbl(a[0]) * Dbl(a[0])), true);
        c.CreateFunction("tsql_power", (object[] a) => Null(a[0]) ? null : (object)Math.Pow(Dbl(a[0]), Dbl(a[1])), true);
        c.CreateFunction("tsql_floor", (object[] a) => Null(a[0]) ? null : a[0] is long ? a[0] : (object)Math.Floor(Dbl(a[0])), true);
        c.CreateFunction("tsql_ceiling", (object[] a) => Null(a[0]) ? null : a[0] is long ? a[0] : (object)Math.Ceiling(Dbl(a[0])), true);
        c.CreateFunction("tsql_sign", (object[] a) => Null(a[0]) ? null : (object)(long)Math.Sign(Dbl(a[0])), true);
        c.CreateFunction("tsql_year", (object[] a) => TryDate(a[0], out var d) ? (object)(long)d.Year : null, true);
        c.CreateFunction("tsql_month", (object[] a) => TryDate(a[0], out var d) ? (object)(long)d.Month : null, true);
        c.CreateFunction("tsql_day", (object[] a) => TryDate(a[0], out var d) ? (object)(long)d.Day : null, true);
        c.CreateFunction("tsql_eomonth", (object[] a) => TryDate(a[0], out var d) ? DateText(new DateTime(d.Year, d.Month, 1).AddMonths(1 + (a.Length > 1 ? (int)Dbl(a[1]) : 0)).AddDays(-1)) : null, true);
        c.CreateFunction("tsql_dateadd", (object[] a) =>
        {
            if (!TryDate(a[2], out var d) || Null(a[1])) return null; double n = Dbl(a[1]);
            return DateText(Part(S(a[0])) switch
            {
                "y" => d.AddYears((int)n), "q" => d.AddMonths(3 * (int)n), "m" => d.AddMonths((int)n), "w" => d.AddDays(7 * n),
                "h" => d.AddHours(n), "mi" => d.AddMinutes(n), "s" => d.AddSeconds(n), "ms" => d.AddMilliseconds(n), _ => d.AddDays(n)
            });
        }, true);
        c.CreateFunction("tsql_datediff", (object[] a) =>
        {
            if (!TryDate(a[1], out var x) || !TryDate(a[2], out var y)) return null;
            return (object)(Part(S(a[0])) switch
            {
                "y" => (long)(y.Year - x.Year), "q" => (long)((y.Year * 12 + y.Month - 1) / 3 - (x.Year * 12 + x.Month - 1) / 3), "m" => (long)(y.Year * 12 + y.Month - x.Year * 12 - x.Month),
                "w" => (long)((y.Date - x.Date).TotalDays / 7), "h" => (long)Math.Floor((y - x).TotalHours), "mi" => (long)Math.Floor((y - x).TotalMinutes),
                "s" => (long)Math.Floor((y - x).TotalSeconds), "ms" => (long)(y - x).TotalMilliseconds, _ => (long)(y.Date - x.Date).TotalDays
            });
        }, true);
        c.CreateFunction("tsql_datepart", (object[] a) =>
        {
            if (!TryDate(a[1], out var d)) return null;
            return (object)(long)(Part(S(a[0])) switch { "y" => d.Year, "q" => (d.Month - 1) / 3 + 1, "m" => d.Month, "h" => d.Hour, "mi" => d.Minute, "s" => d.Second, "ms" => d.Millisecond, "dw" => (int)d.DayOfWeek + 1, "dy" => d.DayOfYear, "w" => Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday), _ => d.Day });
        }, true);
        c.CreateFunction("tsql_datename", (object[] a) =>
        {
            if (!TryDate(a[1], out var d)) return null;
            // Only month, weekday and year get a name here; any other part gives the day number.
            // SQL Server's DATENAME(quarter, d), for example, gives the quarter.
            return Part(S(a[0])) switch { "m" => d.ToString("MMMM", Inv), "dw" => d.ToString("dddd", Inv), "y" => d.Year.ToString(), _ => d.Day.ToString() };
        }, true);
        c.CreateFunction("tsql_objname", (object[] a) =>
        {
            if (Null(a[0])) return null; var s = S(a[0]).Replace("[", "").Replace("]", "");
            var parts = s.Split('.'); return parts[^1];
        }, true);
        c.CreateFunction("tsql_normdate", (object[] a) => (a[0] is string || (a[0] is long l && l >= 10000101)) && TryDate(a[0], out var d) ? DateText(d) : a[0], true);
        c.CreateFunction("tsql_convert", (object[] a) => ConvertTo(S(a[0]), a[1], a.Length > 2 && !Null(a[2]) ? (int)Dbl(a[2]) : 0), true);
    }

    static string Left(string s, int n) => s.Substring(0, Math.Max(0, Math.Min(n, s.Length)));

    /// <summary>
    /// A bare "y" reaches the default and means day of month here, while in SQL Server it means day
    /// of year. Any unknown part also becomes day, where SQL Server raises an error.
    /// </summary>
    static string Part(string p) => p.ToLowerInvariant() switch
    {
        "year" or "yy" or "yyyy" => "y", "quarter" or "qq" or "q" => "q", "month" or "mm" or "m" => "m", "week" or "wk" or "ww" => "w",
        "hour" or "hh" => "h", "minute" or "mi" or "n" => "mi", "second" or "ss" or "s" => "s", "millisecond" or "ms" => "ms",
        "weekday" or "dw" => "dw", "dayofyear" or "dy" or "y_" => "dy", _ => "d"
    };

    public static object ConvertTo(string type, object v, int style)
    {
        if (Null(v)) return null;
        type = type.Trim().ToLowerInvariant();
        int paren = type.IndexOf('('); string bt = (paren < 0 ? type : type.Substring(0, paren)).Trim();
        int len = -1, scale = -1;
        if (paren > 0)
        {
            var inner = type.Substring(paren + 1).TrimEnd(')').Split(',');
            if (int.TryParse(inner[0].Trim(), out var l)) len = l;
            if (inner.Length > 1 && int.TryParse(inner[1].Trim(), out var sc)) scale = sc;
        }
        switch (bt)
        {
            case "int": case "bigint": case "smallint": case "tinyint":
                if (v is long) return v;
                if (v is double d) return (long)Math.Truncate(d);
                { var s = S(v).Trim(); if (long.TryParse(s, out var l)) return l; if (double.TryParse(s, NumberStyles.Float, Inv, out var dd) && bt != "int") return (long)dd; }
                throw new SqlError(245, "Conversion failed when converting the varchar value '" + S(v) + "' to data type " + bt + ".");
            case "bit":
                // Text that is neither a number nor 'true' gives 0 here, while SQL Server raises a
                // conversion error.
                if (v is string bs) return bs.Trim().Equals("true", StringComparison.OrdinalIgnoreCase) || (double.TryParse(bs, NumberStyles.Float, Inv, out var bv) && bv != 0) ? 1L : 0L;
                return Dbl(v) != 0 ? 1L : 0L;
            case "decimal": case "numeric": case "money": case "smallmoney": case "float": case "real":
                {
                    double x;
                    if (v is long l2) x = l2; else if (v is double d2) x = d2;
                    else if (!double.TryParse(S(v).Trim(), NumberStyles.Float, Inv, out x)) throw new SqlError(8114, "Error converting data type varchar to " + bt + ".");
                    if (bt is "decimal" or "numeric") x = Math.Round(x, Math.Max(0, scale), MidpointRounding.AwayFromZero);
                    if (bt is "money" or "smallmoney") x = Math.Round(x, 4, MidpointRounding.AwayFromZero);
                    return x;
                }
            case "date": case "datetime": case "smalldatetime": case "datetime2": case "datetimeoffset":
                if (!TryDate(v, out var dt, style)) throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
                return DateText(bt == "date" ? dt.Date : dt);
            case "varchar": case "nvarchar": case "char": case "nchar": case "text": case "ntext": case "sysname":
                {
                    // a whole number stays a number: SQLite compares a number and a text as unequal, SQL Server converts
                    // the text back (WHERE YEAR(d) = CONVERT(nvarchar, @Anio)); + still joins it to a text
                    if (v is long && style == 0 && bt != "char" && bt != "nchar") return v;
                    string s;
                    if (v is string sv && style != 0 && TryDate(sv, out var dv) && sv.Length >= 8 && sv.Contains('-'))
                        s = style switch
                        {
                            101 => dv.ToString("MM/dd/yyyy", Inv), 103 => dv.ToString("dd/MM/yyyy", Inv), 104 => dv.ToString("dd.MM.yyyy", Inv), 105 => dv.ToString("dd-MM-yyyy", Inv),
                            112 => dv.ToString("yyyyMMdd", Inv), 108 => dv.ToString("HH:mm:ss", Inv), 23 => dv.ToString("yyyy-MM-dd", Inv), 120 => dv.ToString("yyyy-MM-dd HH:mm:ss", Inv),
                            121 => dv.ToString(DateFormat, Inv), 126 => dv.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv), _ => dv.ToString("MMM d yyyy h:mmtt", Inv)
                        };
                    else s = S(v);
                    // With no length given, the text is kept whole. SQL Server's CONVERT(varchar,
                    // x) cuts it to 30 characters.
                    if (len > 0 && s.Length > len) s = s.Substring(0, len);
                    if ((bt == "char" || bt == "nchar") && len > 0) s = s.PadRight(len);
                    return s;
                }
            default: return v is byte[] ? v : S(v);
        }
    }
}
