// Stands in for SQL Server's data types: result columns, value conversions and the T-SQL built-in
// functions the project's SQL calls, registered on SQLite.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer
{
    /// <summary>
    /// Imitates SQL Server typing on top of SQLite. FromDecl maps a declared type to a Col. Wire
    /// then converts each SQLite value to that column's type, and Infer guesses a type when none is
    /// declared. Coerce converts values assigned to typed variables and parameters. Register
    /// installs the TSQL collation and the tsql_* functions on a SqliteConnection, and these reuse
    /// the same ParseDate, ToNum and ToStr conversions. Dates pass between these parts as ISO text
    /// matching IsoRx, which Add and Convert test to tell dates from other strings.
    /// </summary>
    public class Col { public string Name, Type; public byte Prec, Scale; public bool Plp; }
    public class ResultSet { public List<Col> Cols = new List<Col>(); public List<object[]> Rows = new List<object[]>(); }
    public class DoneItem { public long Count; public int Cmd; public bool InProc; }
    public class RetVal { public int Ordinal; public string Name; public Col Col; public object Value; }
    public class SqlErr : Exception
    {
        public int Number; public byte Class; public string Proc;
        public SqlErr(int n, string m, byte cls = 16) : base(m) { Number = n; Class = cls; }
    }

    public static class Types
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        public static string Iso(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);
        static readonly Regex Dmy = new Regex(@"^(\d{1,2})[-/.](\d{1,2})[-/.](\d{4})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2})(?:[.,](\d{1,3}))?)?\s*([AaPp]\.?\s?[Mm]\.?)?)?$");
        static readonly Regex Ymd = new Regex(@"^(\d{4})-(\d{2})-(\d{2})(?:[ T](\d{1,2}):(\d{2})(?::(\d{2})(?:\.(\d{1,7}))?)?)?$");
        public static readonly Regex IsoRx = new Regex(@"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$");

        /// <summary>Dates written the way the project writes them (dd-MM-yyyy, dd/MM/yyyy HH:mm:ss.fff, yyyy-MM-dd) become ISO text.</summary>
        public static string NormDate(string s)
        {
            // Digits alone (a RUT such as 11111111) stay text: only a datetime column reads them as yyyyMMdd.
            if (s == null || s.Length < 8 || s.Length > 30 || !char.IsDigit(s[0]) || s.All(char.IsDigit)) return s;
            var d = ParseDate(s); return d.HasValue ? Iso(d.Value) : s;
        }

        public static DateTime? ParseDate(string s)
        {
            s = s.Trim();
            try
            {
                var m = Ymd.Match(s); bool ymd = m.Success;
                if (!ymd) m = Dmy.Match(s);
                if (!m.Success)
                {
                    if (s.Length == 8 && s.All(char.IsDigit)) return new DateTime(int.Parse(s[..4]), int.Parse(s.Substring(4, 2)), int.Parse(s[6..]));
                    return null;
                }
                int y = int.Parse(m.Groups[ymd ? 1 : 3].Value), mo = int.Parse(m.Groups[2].Value), d = int.Parse(m.Groups[ymd ? 3 : 1].Value);
                int h = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0, mi = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0, sec = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
                double frac = m.Groups[7].Success ? double.Parse("0." + m.Groups[7].Value, Inv) : 0;
                if (!ymd && m.Groups[8].Success) { bool pm = char.ToUpper(m.Groups[8].Value[0]) == 'P'; if (pm && h < 12) h += 12; if (!pm && h == 12) h = 0; }
                return new DateTime(y, mo, d, h, mi, sec).AddMilliseconds(Math.Round(frac * 1000));
            }
            catch (ArgumentException) { return null; }
        }

        public static DateTime? ToDate(object v) => v switch
        {
            null => null, DBNull => null, string s => ParseDate(s),
            long l => new DateTime(1900, 1, 1).AddDays(l), double d => new DateTime(1900, 1, 1).AddDays(d), _ => null
        };

        public static double? ToNum(object v)
        {
            switch (v)
            {
                case long l: return l; case double d: return d; case decimal m: return (double)m; case bool b: return b ? 1 : 0;
                case string s:
                    s = s.Trim(); if (s == "") return 0;
                    return double.TryParse(s, NumberStyles.Float, Inv, out var r) ? r : null;
                default: return null;
            }
        }

        public static string ToStr(object v) => v switch
        {
            null => null, DBNull => null, string s => s, long l => l.ToString(Inv),
            double d => d == Math.Floor(d) && Math.Abs(d) < 1e15 ? ((long)d).ToString(Inv) : d.ToString("0.############", Inv),
            decimal m => m.ToString(Inv), byte[] b => System.Text.Encoding.Latin1.GetString(b), _ => v.ToString()
        };

        /// <summary>The column of a declared SQL Server type, or null when the type says nothing.</summary>
        public static Col FromDecl(string decl)
        {
            if (string.IsNullOrEmpty(decl)) return null;
            var m = Regex.Match(decl.Trim().ToLowerInvariant(), @"^([a-z_0-9 ]+?)\s*(?:\(\s*(\d+|max)\s*(?:,\s*(\d+))?\s*\))?$");
            if (!m.Success) return null;
            string n = m.Groups[1].Value; int a = int.TryParse(m.Groups[2].Value, out var x) ? x : -1, b = int.TryParse(m.Groups[3].Value, out var y) ? y : 0;
            switch (n)
            {
                case "int": case "integer": case "mediumint": return new Col { Type = "int" };
                case "bigint": return new Col { Type = "bigint" };
                case "smallint": return new Col { Type = "smallint" };
                case "tinyint": return new Col { Type = "tinyint" };
                case "bit": return new Col { Type = "bit" };
                case "decimal": case "numeric": case "dec": return new Col { Type = "decimal", Prec = (byte)(a > 0 ? Math.Min(a, 38) : 18), Scale = (byte)b };
                case "money": return new Col { Type = "decimal", Prec = 19, Scale = 4 };
                case "smallmoney": return new Col { Type = "decimal", Prec = 10, Scale = 4 };
                case "float": case "double": return new Col { Type = "float" };
                case "real": return new Col { Type = decl == "REAL" ? "float" : "real" };
                case "datetime": case "smalldatetime": case "datetime2": case "date": case "datetimeoffset": return new Col { Type = "datetime" };
                case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname": case "xml": case "uniqueidentifier": case "time": case "sql_variant":
                    return new Col { Type = "nvarchar" };
                case "varbinary": case "binary": case "image": case "blob": case "timestamp": case "rowversion": return new Col { Type = "varbinary" };
                default: return null;
            }
        }

        /// <summary>Converts a SQLite value for a column; false when it does not fit.</summary>
        public static bool Wire(Col c, object v, out object r)
        {
            r = null; if (v == null || v is DBNull) return true;
            switch (c.Type)
            {
                case "int": case "bigint": case "smallint": case "tinyint":
                    {
                        var d = ToNum(v); if (d == null) return false;
                        long l = v is long lv ? lv : (long)Math.Truncate(d.Value);
                        if (c.Type == "int" && (l > int.MaxValue || l < int.MinValue)) c.Type = "bigint";
                        if (c.Type == "smallint" && (l > short.MaxValue || l < short.MinValue)) c.Type = "int";
                        if (c.Type == "tinyint" && (l > 255 || l < 0)) c.Type = "int";
                        r = l; return true;
                    }
                case "bit": { if (v is string s && bool.TryParse(s, out var bb)) { r = bb ? 1L : 0L; return true; } var d = ToNum(v); if (d == null) return false; r = d.Value != 0 ? 1L : 0L; return true; }
                case "float": case "real": { var d = ToNum(v); if (d == null) return false; r = d.Value; return true; }
                case "decimal":
                    {
                        decimal m;
                        if (v is long l) m = l;
                        else if (v is string s) { if (!decimal.TryParse(s.Trim() == "" ? "0" : s.Trim(), NumberStyles.Float, Inv, out m)) return false; }
                        else if (v is double d) { if (double.IsNaN(d) || Math.Abs(d) > 7e27) return false; m = (decimal)d; }
                        else return false;
                        r = Math.Round(m, c.Scale, MidpointRounding.AwayFromZero); return true;
                    }
                case "datetime": { if (!(v is string)) return false; var d = ToDate(v); if (d == null) return false; r = d.Value; return true; }
                case "varbinary": r = v as byte[] ?? System.Text.Encoding.UTF8.GetBytes(ToStr(v)); return true;
                default: r = ToStr(v); if (((string)r).Length > 4000) c.Plp = true; return true;
            }
        }

        /// <summary>Type of a result column from its values, when the column has no declared type.</summary>
        public static Col Infer(IEnumerable<object> vals)
        {
            bool any = false, allLong = true, allNum = true, allStr = true, allIso = true, allBlob = true;
            foreach (var v in vals)
            {
                if (v == null || v is DBNull) continue; any = true;
                allLong &= v is long; allNum &= v is long || v is double; allStr &= v is string; allBlob &= v is byte[];
                allIso &= v is string s && IsoRx.IsMatch(s);
            }
            if (!any) return new Col { Type = "int" };
            if (allLong) return new Col { Type = "int" };
            if (allNum) return new Col { Type = "float" };
            if (allBlob) return new Col { Type = "varbinary" };
            if (allStr && allIso) return new Col { Type = "datetime" };
            return new Col { Type = "nvarchar" };
        }

        /// <summary>A value converted to a declared variable or parameter type, kept as SQLite would store it.</summary>
        public static object Coerce(object v, string type)
        {
            if (v == null || v is DBNull) return null;
            if (v is bool b) v = b ? 1L : 0L;
            if (v is decimal dm) v = (double)dm;
            var c = FromDecl(type); if (c == null) return v;
            switch (c.Type)
            {
                // A string holding a fraction is truncated here, so '1.5' becomes 1. SQL Server
                // instead fails with error 245 when converting such a string to int.
                case "int": case "bigint": case "smallint": case "tinyint": case "bit":
                    { var d = ToNum(v); if (d == null) throw new SqlErr(245, $"Conversion failed when converting the value '{ToStr(v)}' to data type {type}."); return c.Type == "bit" ? (d != 0 ? 1L : 0L) : (long)Math.Truncate(d.Value); }
                case "float": case "real": { var d = ToNum(v); if (d == null) throw new SqlErr(8114, $"Error converting data type varchar to {type}."); return d.Value; }
                case "decimal": { var d = ToNum(v); if (d == null) throw new SqlErr(8114, $"Error converting data type varchar to {type}."); return Math.Round(d.Value, c.Scale, MidpointRounding.AwayFromZero); }
                case "datetime":
                    {
                        var d = ToDate(v); if (d == null) throw new SqlErr(241, "Conversion failed when converting date and/or time from character string.");
                        return Iso(type.Trim().ToLowerInvariant() == "date" ? d.Value.Date : d.Value);
                    }
                case "varbinary": return v as byte[] ?? System.Text.Encoding.UTF8.GetBytes(ToStr(v));
                default:
                    var str = ToStr(v);
                    var m = Regex.Match(type, @"^\s*n?char\s*\(\s*(\d+)\s*\)", RegexOptions.IgnoreCase);
                    if (m.Success) { int n = int.Parse(m.Groups[1].Value); str = str.Length > n ? str[..n] : str.PadRight(n); }
                    return str;
            }
        }
    }

    /// <summary>T-SQL built-ins that SQLite lacks, registered on every connection.</summary>
    public static class Funcs
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        public static int Compare(string a, string b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase);

        public static void Register(SqliteConnection c, Session s)
        {
            c.CreateCollation("TSQL", Compare);
            c.CreateFunction("tsql_add", (object a, object b) => Add(a, b));
            c.CreateFunction("tsql_convert", (object[] a) => Convert(a, false));
            c.CreateFunction("tsql_tryconvert", (object[] a) => Convert(a, true));
            c.CreateFunction("tsql_dateadd", (string p, object n, object d) => { var t = Types.ToDate(d); if (t == null) return null; double k = Types.ToNum(n) ?? 0; return (object)Types.Iso(DateAdd(p, k, t.Value)); });
            c.CreateFunction("tsql_datediff", (string p, object a, object b) => { var x = Types.ToDate(a); var y = Types.ToDate(b); if (x == null || y == null) return null; return (object)DateDiff(p, x.Value, y.Value); });
            c.CreateFunction("tsql_datepart", (string p, object d) => { var t = Types.ToDate(d); return t == null ? null : (object)DatePart(p, t.Value); });
            c.CreateFunction("tsql_datename", (string p, object d) => { var t = Types.ToDate(d); if (t == null) return null; var pl = p.ToLowerInvariant(); return pl.StartsWith("m") && pl != "minute" && pl != "mi" ? t.Value.ToString("MMMM", Inv) : pl.StartsWith("dw") || pl == "weekday" ? t.Value.DayOfWeek.ToString() : (object)DatePart(p, t.Value).ToString(); });
            c.CreateFunction("tsql_year", (object d) => Types.ToDate(d)?.Year);
            c.CreateFunction("tsql_month", (object d) => Types.ToDate(d)?.Month);
            c.CreateFunction("tsql_day", (object d) => Types.ToDate(d)?.Day);
            c.CreateFunction("tsql_len", (object v) => Types.ToStr(v)?.TrimEnd(' ').Length);
            c.CreateFunction("tsql_charindex", (object[] a) => { var f = Types.ToStr(a[0]); var s = Types.ToStr(a[1]); if (f == null || s == null) return null; int st = a.Length > 2 ? (int)(Types.ToNum(a[2]) ?? 1) : 1; st = Math.Max(st, 1); return st > s.Length ? 0 : (object)(s.IndexOf(f, st - 1, StringComparison.OrdinalIgnoreCase) + 1); });
            // A negative length is clamped to 0 here and gives an empty string, whereas SQL
            // Server's LEFT raises an invalid length error.
            c.CreateFunction("tsql_left", (object v, object n) => { var s = Types.ToStr(v); if (s == null) return null; int k = (int)(Types.ToNum(n) ?? 0); return s.Substring(0, Math.Clamp(k, 0, s.Length)); });
            c.CreateFunction("tsql_right", (object v, object n) => { var s = Types.ToStr(v); if (s == null) return null; int k = Math.Clamp((int)(Types.ToNum(n) ?? 0), 0, s.Length); return s.Substring(s.Length - k); });
            c.CreateFunction("tsql_ceiling", (object v) => Types.ToNum(v) is double d ? (object)Math.Ceiling(d) : null);
            c.CreateFunction("tsql_floor", (object v) => Types.ToNum(v) is double d ? (object)Math.Floor(d) : null);
            c.CreateFunction("tsql_power", (object a, object b) => Types.ToNum(a) is double x && Types.ToNum(b) is double y ? (object)Math.Pow(x, y) : null);
            // A negative count gives an empty string here, while SQL Server's REPLICATE returns
            // NULL.
            c.CreateFunction("tsql_replicate", (object v, object n) => { var s = Types.ToStr(v); return s == null ? null : string.Concat(Enumerable.Repeat(s, Math.Max(0, (int)(Types.ToNum(n) ?? 0)))); });
            // A number wider than len is returned at full width here, whereas SQL Server's STR
            // returns len asterisks.
            c.CreateFunction("tsql_str", (object[] a) => { var d = Types.ToNum(a[0]); if (d == null) return null; int len = a.Length > 1 ? (int)(Types.ToNum(a[1]) ?? 10) : 10, dec = a.Length > 2 ? (int)(Types.ToNum(a[2]) ?? 0) : 0; return d.Value.ToString("F" + dec, Inv).PadLeft(len); });
            // Only text that double.TryParse accepts counts as numeric here, while SQL Server's
            // ISNUMERIC also returns 1 for strings such as a lone '$' or '+'.
            c.CreateFunction("tsql_isnumeric", (object v) => v is long || v is double || (v is string s && s.Trim() != "" && double.TryParse(s, NumberStyles.Float, Inv, out _)) ? 1 : 0);
            c.CreateFunction("tsql_isdate", (object v) => v is string s && Types.ParseDate(s) != null ? 1 : 0);
            c.CreateFunction("tsql_object_id", (object[] a) => s.ObjectId(Types.ToStr(a[0])));
            c.CreateFunction("tsql_db_id", (object[] a) => a.Length == 0 || a[0] == null || a[0] is DBNull ? s.Srv.DbId(s.Catalog) : s.Srv.DbId(Types.ToStr(a[0])));
        }

        static object Add(object a, object b)
        {
            if (a == null || b == null || a is DBNull || b is DBNull) return null;
            if (a is string sa && b is string sb) return sa + sb;
            if (a is byte[] || b is byte[]) return Types.ToStr(a) + Types.ToStr(b);
            if (a is string && Types.IsoRx.IsMatch((string)a) && Types.ToNum(b) is double days) return Types.Iso(Types.ToDate(a).Value.AddDays(days));
            var x = Types.ToNum(a); var y = Types.ToNum(b);
            // A non-numeric string plus a number is concatenated here, so 'abc' + 1 gives 'abc1'.
            // SQL Server instead tries to convert the string to the number's type and fails.
            if (x == null || y == null) return Types.ToStr(a) + Types.ToStr(b);
            if (a is string || b is string) { if (a is long && y == Math.Floor(y.Value) || b is long && x == Math.Floor(x.Value)) return (long)(x + y); }
            if (a is long la && b is long lb) return la + lb;
            return x + y;
        }

        static object Convert(object[] a, bool tryOnly)
        {
            var type = ((string)a[0]).Trim(); var tl = type.ToLowerInvariant(); var v = a[1]; int style = a.Length > 2 && a[2] != null && !(a[2] is DBNull) ? (int)(Types.ToNum(a[2]) ?? 0) : -1;
            if (v == null || v is DBNull) return null;
            try
            {
                var c = Types.FromDecl(type);
                if (c != null && c.Type == "nvarchar" && !tl.StartsWith("uniq"))
                {
                    string s;
                    if (v is string vs && Types.IsoRx.IsMatch(vs)) s = FormatDate(Types.ToDate(vs).Value, style);
                    else s = Types.ToStr(v);
                    var m = System.Text.RegularExpressions.Regex.Match(tl, @"\((\d+)\)");
                    bool isChar = tl.StartsWith("char") || tl.StartsWith("nchar");
                    int n = m.Success ? int.Parse(m.Groups[1].Value) : isChar ? 30 : int.MaxValue;
                    if (s.Length > n) s = s[..n]; else if (isChar) s = s.PadRight(n);
                    return s;
                }
                if (c != null && c.Type == "datetime" && v is string str && style >= 0)
                {   // styles that put the month first
                    if (style == 101 || style == 1 || style == 22 || style == 110 || style == 10) { var p = str.Split('/', '-', ' '); if (p.Length >= 3) str = p[1] + "-" + p[0] + "-" + string.Join(" ", p.Skip(2)); }
                    v = str;
                }
                return Types.Coerce(v, type);
            }
            catch (SqlErr) { if (tryOnly) return null; throw; }
        }

        static string FormatDate(DateTime d, int style) => style switch
        {
            105 => d.ToString("dd-MM-yyyy", Inv), 5 => d.ToString("dd-MM-yy", Inv),
            103 => d.ToString("dd/MM/yyyy", Inv), 3 => d.ToString("dd/MM/yy", Inv),
            104 => d.ToString("dd.MM.yyyy", Inv), 101 => d.ToString("MM/dd/yyyy", Inv), 1 => d.ToString("MM/dd/yy", Inv),
            102 => d.ToString("yyyy.MM.dd", Inv), 111 => d.ToString("yyyy/MM/dd", Inv), 112 => d.ToString("yyyyMMdd", Inv),
            108 or 8 or 24 => d.ToString("HH:mm:ss", Inv), 110 => d.ToString("MM-dd-yyyy", Inv),
            120 or 20 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv), 121 or 21 or 25 => d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv),
            126 or 127 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv), 23 => d.ToString("yyyy-MM-dd", Inv),
            22 => d.ToString("MM/dd/yy hh:mm:ss tt", Inv),
            _ => d.ToString("MMM", Inv) + " " + d.Day.ToString().PadLeft(2) + " " + d.ToString("yyyy h:mmtt", Inv).PadLeft(4)
        };

        static DateTime DateAdd(string p, double n, DateTime d)
        {
            switch (p.ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return d.AddYears((int)n);
                case "quarter": case "qq": case "q": return d.AddMonths(3 * (int)n);
                case "month": case "mm": case "m": return d.AddMonths((int)n);
                case "week": case "wk": case "ww": return d.AddDays(7 * (int)n);
                case "hour": case "hh": return d.AddHours((int)n);
                case "minute": case "mi": case "n": return d.AddMinutes((int)n);
                case "second": case "ss": case "s": return d.AddSeconds((int)n);
                case "millisecond": case "ms": return d.AddMilliseconds((int)n);
                default: return d.AddDays((int)n);
            }
        }

        static long DateDiff(string p, DateTime a, DateTime b)
        {
            switch (p.ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return b.Year - a.Year;
                case "quarter": case "qq": case "q": return (b.Year * 4 + (b.Month - 1) / 3) - (a.Year * 4 + (a.Month - 1) / 3);
                case "month": case "mm": case "m": return (b.Year * 12 + b.Month) - (a.Year * 12 + a.Month);
                // Whole 7-day spans are counted here, so Saturday to the next day gives 0. SQL
                // Server's DATEDIFF counts the Sunday week boundaries crossed and gives 1.
                case "week": case "wk": case "ww": return (long)Math.Floor((b.Date - a.Date).TotalDays / 7);
                case "hour": case "hh": return (long)(new DateTime(b.Year, b.Month, b.Day, b.Hour, 0, 0) - new DateTime(a.Year, a.Month, a.Day, a.Hour, 0, 0)).TotalHours;
                case "minute": case "mi": case "n": return (long)(b.AddSeconds(-b.Second).AddMilliseconds(-b.Millisecond) - a.AddSeconds(-a.Second).AddMilliseconds(-a.Millisecond)).TotalMinutes;
                case "second": case "ss": case "s": return (long)(b.AddMilliseconds(-b.Millisecond) - a.AddMilliseconds(-a.Millisecond)).TotalSeconds;
                case "millisecond": case "ms": return (long)(b - a).TotalMilliseconds;
                default: return (long)(b.Date - a.Date).TotalDays;
            }
        }

        static long DatePart(string p, DateTime d)
        {
            switch (p.ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return d.Year;
                case "quarter": case "qq": case "q": return (d.Month - 1) / 3 + 1;
                case "month": case "mm": case "m": return d.Month;
                case "dayofyear": case "dy": case "y": return d.DayOfYear;
                case "week": case "wk": case "ww": return (d.DayOfYear + (int)new DateTime(d.Year, 1, 1).DayOfWeek - 1) / 7 + 1;
                case "weekday": case "dw": return (int)d.DayOfWeek + 1;
                case "hour": case "hh": return d.Hour;
                case "minute": case "mi": case "n": return d.Minute;
                case "second": case "ss": case "s": return d.Second;
                case "millisecond": case "ms": return d.Millisecond;
                // An unrecognised datepart falls back to the day here, as it does in DateAdd and
                // DateDiff, whereas SQL Server rejects an invalid datepart.
                default: return d.Day;
            }
        }
    }
}
