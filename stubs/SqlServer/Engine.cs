// Stand-in for SQL Server's storage and query engine: runs translated statements on SQLite through
// Microsoft.Data.Sqlite and types each result column as SQL Server would (bit, datetime, int...).
using System.Globalization;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer;

enum Kind { Unknown, Int, BigInt, Bit, Float, Decimal, Date, Text, Binary }

sealed record Column(string Name, Kind Kind, int Scale = 0);

/// <summary>A statement's outcome: columns and rows for a query, else the rows affected.</summary>
sealed class Result
{
    public List<Column> Columns;
    public List<object[]> Rows = [];
    public int Affected = -1;
}

/// <summary>One client connection's view of the database: its own SQLite connection.</summary>
sealed class Engine : IDisposable
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    const string Canon = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly string[] DateFormats =
        ["yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF",
         "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF zzz"];
    static readonly Regex CanonText = new(@"^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$");
    static string dbPath;
    /// <summary>Declared kind of every table column by name; a name declared with two kinds maps to Unknown.</summary>
    static volatile Dictionary<string, Kind> columnKinds = new(StringComparer.OrdinalIgnoreCase);

    readonly SqliteConnection cn;
    public bool InTransaction;

    public Engine()
    {
        cn = new SqliteConnection($"Data Source={dbPath};Pooling=False;Default Timeout=60");
        cn.Open();
        // SQL Server's default collation: case-insensitive, trailing blanks ignored.
        cn.CreateCollation("CI", (a, b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase));
        // datetime columns hold text; 'yyyy-MM-dd' and 'yyyy-MM-dd HH:mm:ss.fff' compare as the instants they name.
        cn.CreateCollation("DT", (a, b) => string.CompareOrdinal(NormDate(a), NormDate(b)));
        cn.CreateFunction("tconvert", (string type, object v, object style) => Convert(type, v, style));
        cn.CreateFunction("tconvert", (string type, object v) => Convert(type, v, null));
        Exec("PRAGMA busy_timeout=60000");
    }

    public void Dispose() => cn.Dispose();

    /// <summary>Opens the database file; an empty one gets the schema script (batches split on GO lines).</summary>
    public static void Init(string db, string schema)
    {
        dbPath = Path.GetFullPath(db);
        bool existed = File.Exists(dbPath);
        try
        {
            using var e = new Engine();
            e.Exec("PRAGMA journal_mode=WAL");
            if ((long)e.Exec("SELECT count(*) FROM sqlite_master") == 0)
                foreach (var batch in Regex.Split(File.ReadAllText(schema), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                    foreach (var stmt in Tsql.Split(batch))
                    {
                        var (sql, targets) = Tsql.Translate(stmt);
                        e.Run(sql, new Dictionary<string, object>(), targets, false);
                    }
            e.LoadKinds();
        }
        catch when (!existed)
        {
            foreach (var f in new[] { dbPath, dbPath + "-wal", dbPath + "-shm" }) File.Delete(f);
            throw;
        }
    }

    object Exec(string sql)
    {
        using var c = cn.CreateCommand();
        c.CommandText = sql;
        return c.ExecuteScalar();
    }

    public void Begin() { Exec("BEGIN IMMEDIATE"); InTransaction = true; }
    public void End(bool commit) { InTransaction = false; Exec(commit ? "COMMIT" : "ROLLBACK"); }

    void LoadKinds()
    {
        var map = new Dictionary<string, Kind>(StringComparer.OrdinalIgnoreCase);
        using var c = cn.CreateCommand();
        c.CommandText = "SELECT p.name, p.type, m.name FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table'";
        using var r = c.ExecuteReader();
        while (r.Read())
        {
            map[r.GetString(2) + "." + r.GetString(0)] = KindOf(r.GetString(1));
            // Parameters are converted alike for every numeric type, so those kinds do not conflict.
            var k = KindOf(r.GetString(1)) is Kind.BigInt or Kind.Float or Kind.Decimal ? Kind.Int : KindOf(r.GetString(1));
            map[r.GetString(0)] = map.TryGetValue(r.GetString(0), out var had) && had != k ? Kind.Unknown : k;
        }
        columnKinds = map;
    }

    public static Kind KindOf(string decl)
    {
        var d = decl.ToUpperInvariant();
        return d.StartsWith("BIGINT") ? Kind.BigInt
            : d.Contains("INT") ? Kind.Int
            : d == "BIT" ? Kind.Bit
            : d.Contains("DATE") || d.Contains("TIME") ? Kind.Date
            : d.Contains("CHAR") || d.Contains("TEXT") ? Kind.Text
            : d.Contains("BINARY") || d is "IMAGE" or "BLOB" ? Kind.Binary
            : d.Contains("FLOA") || d.Contains("REAL") || d.Contains("DOUB") ? Kind.Float
            : d.Contains("DEC") || d.Contains("NUMERIC") || d.Contains("MONEY") ? Kind.Decimal
            : Kind.Unknown;
    }

    static Kind KindOfColumn(string name) => name != null && columnKinds.TryGetValue(name, out var k) ? k : Kind.Unknown;

    /// <summary>
    /// Text stored into the numeric column table.column as SQL Server converts it (from varchar or nvarchar),
    /// raising its conversion error where it does not convert; null for a column that is not numeric.
    /// </summary>
    public static object Numeric(string s, string column, string from)
    {
        const NumberStyles Plain = NumberStyles.AllowLeadingWhite | NumberStyles.AllowTrailingWhite | NumberStyles.AllowLeadingSign;
        var kind = KindOfColumn(column);
        switch (kind)
        {
            case Kind.Int or Kind.BigInt:
                return s.Trim() == "" ? 0L : long.TryParse(s, Plain, Inv, out var l) ? l
                    : throw new FormatException($"Conversion failed when converting the {from} value '{s}' to data type {(kind == Kind.Int ? "int" : "bigint")}.");
            case Kind.Float:
                return s.Trim() == "" ? 0d : double.TryParse(s, NumberStyles.Float, Inv, out var d) ? d
                    : throw new FormatException($"Error converting data type {from} to float.");
            case Kind.Decimal:
                return decimal.TryParse(s, Plain | NumberStyles.AllowDecimalPoint, Inv, out var m) ? (double)m
                    : throw new FormatException($"Error converting data type {from} to numeric.");
            default: return null;
        }
    }

    public static DateTime? ParseDate(string s) =>
        DateTime.TryParseExact(s.Trim(), DateFormats, Inv, DateTimeStyles.None, out var d)
        || DateTime.TryParse(s, Inv, DateTimeStyles.None, out d) ? d : null;

    static string NormDate(string s) => ParseDate(s) is DateTime d ? d.ToString(Canon, Inv) : s;

    /// <summary>CONVERT(type, value[, style]) for the character types, where style 120/121 formats a date, and to a date.</summary>
    static object Convert(string type, object v, object style)
    {
        if (v is null or DBNull) return null;
        var t = type.ToUpperInvariant();
        if (!t.Contains("CHAR")) return t.Contains("DATE") && v is string text && ParseDate(text) is DateTime date ? date.ToString(Canon, Inv) : v;
        int len = int.TryParse(Regex.Match(t, @"\d+").Value, out var n) ? n : 30;
        var s = v is string str && style is long st && (st == 120 || st == 121) && ParseDate(str) is DateTime d
            ? d.ToString(st == 121 ? Canon : "yyyy-MM-dd HH:mm:ss", Inv)
            : System.Convert.ToString(v, Inv);
        return s.Length > len ? s[..len] : s;
    }

    /// <summary>
    /// A parameter as SQLite stores it: dates as canonical text, bits and numbers from the text SQL Server
    /// would convert implicitly when the parameter meets a column of that type.
    /// </summary>
    static object Bind(object v, Kind target)
    {
        switch (v)
        {
            case null: return DBNull.Value;
            case DateTime d: return d.ToString(Canon, Inv);
            case bool b: return b ? 1L : 0L;
            case decimal m: return (double)m;
            case string s when target == Kind.Bit:
                return s.Trim().ToLowerInvariant() switch { "true" or "1" => 1L, "false" or "0" => 0L, _ => s };
            case string s when target is Kind.Int or Kind.BigInt or Kind.Float or Kind.Decimal && s.Trim() == "":
                return 0L;
            case string s when target == Kind.Date:
                return s.Trim() == "" ? "1900-01-01 00:00:00.000" : ParseDate(s) is DateTime pd ? pd.ToString(Canon, Inv) : s;
            default: return v;
        }
    }

    /// <summary>
    /// Runs one statement. A query's rows are read in full so each column's type can be settled before
    /// its metadata is sent; with fmtOnly a non-query is skipped, as SET FMTONLY ON does.
    /// </summary>
    public Result Run(string sql, IReadOnlyDictionary<string, object> args, IReadOnlyDictionary<string, string> targets, bool fmtOnly)
    {
        var first = sql.TrimStart().Split(' ', 2)[0].ToUpperInvariant();
        if (fmtOnly && first is not ("SELECT" or "WITH" or "(")) return new Result();
        using var c = cn.CreateCommand();
        c.CommandText = sql;
        foreach (var (name, v) in args)
        {
            // A stored value's target is table.column: its text must convert to a numeric column's type.
            var col = targets.GetValueOrDefault(name);
            var value = col != null && col.Contains('.') && v is string s ? Numeric(s, col, "nvarchar") ?? v : v;
            c.Parameters.AddWithValue(name, Bind(value, KindOfColumn(col)));
        }
        var res = new Result();
        using (var r = c.ExecuteReader())
        {
            if (r.FieldCount == 0) res.Affected = r.RecordsAffected;
            else
            {
                var decl = Enumerable.Range(0, r.FieldCount).Select(r.GetDataTypeName).ToArray();
                while (r.Read())
                {
                    var row = new object[r.FieldCount];
                    for (int i = 0; i < row.Length; i++) row[i] = r.IsDBNull(i) ? null : r.GetValue(i);
                    res.Rows.Add(row);
                }
                res.Columns = Enumerable.Range(0, r.FieldCount).Select(i => ColumnOf(r.GetName(i), decl[i], res.Rows, i)).ToList();
                foreach (var row in res.Rows)
                    for (int i = 0; i < row.Length; i++) row[i] = To(row[i], res.Columns[i].Kind);
            }
        }
        if (first is "CREATE" or "ALTER" or "DROP") LoadKinds();
        return res;
    }

    /// <summary>
    /// A result column's type: the declared type of a table column, else (an expression) the type of its
    /// values, where canonical date text is a datetime and 0/1 under a bit column's name is a bit.
    /// </summary>
    static Column ColumnOf(string name, string decl, List<object[]> rows, int i)
    {
        var values = rows.Select(r => r[i]).Where(v => v != null).ToList();
        var kind = decl is "INTEGER" or "REAL" or "TEXT" or "BLOB" ? Kind.Unknown : KindOf(decl);
        if (kind == Kind.Unknown)
        {
            if (values.Count == 0) kind = decl == "INTEGER" ? Kind.Int : decl == "REAL" ? Kind.Float : Kind.Text;
            else if (values.All(v => v is long))
                kind = KindOfColumn(name) == Kind.Bit && values.All(v => (long)v is 0 or 1) ? Kind.Bit
                    : values.All(v => (long)v is >= int.MinValue and <= int.MaxValue) ? Kind.Int : Kind.BigInt;
            else if (values.All(v => v is long or double)) kind = Kind.Float;
            else if (values.All(v => v is string s && CanonText.IsMatch(s))) kind = Kind.Date;
            else kind = values.All(v => v is byte[]) ? Kind.Binary : Kind.Text;
        }
        int scale = kind != Kind.Decimal ? 0
            : values.Select(v => To(v, Kind.Decimal)).OfType<decimal>().Select(m => (decimal.GetBits(m)[3] >> 16) & 0xFF).DefaultIfEmpty(0).Max();
        return new Column(name, kind, Math.Min(scale, 10));
    }

    /// <summary>A stored SQLite value as the .NET value of the column's kind; null where it does not convert.</summary>
    static object To(object v, Kind kind)
    {
        if (v == null) return null;
        string s = v as string;
        switch (kind)
        {
            case Kind.Int:
            case Kind.BigInt:
                if (v is long) return v;
                if (v is double dd) return (long)Math.Round(dd);
                return long.TryParse(s?.Trim(), Inv, out var l) ? l : double.TryParse(s, Inv, out var d) ? (long)Math.Round(d) : null;
            case Kind.Bit:
                if (v is long or double) return System.Convert.ToDouble(v) != 0;
                return s?.Trim().ToLowerInvariant() switch { "true" or "1" => true, "false" or "0" => false, _ => null };
            case Kind.Float:
                return v is long or double ? System.Convert.ToDouble(v) : double.TryParse(s, Inv, out var f) ? f : null;
            case Kind.Decimal:
                return v is long or double ? System.Convert.ToDecimal(v) : decimal.TryParse(s, NumberStyles.Float, Inv, out var m) ? m : null;
            case Kind.Date:
                return s != null ? ParseDate(s) : null;
            case Kind.Binary:
                return v as byte[] ?? System.Text.Encoding.UTF8.GetBytes(System.Convert.ToString(v, Inv));
            default:
                return v is byte[] b ? System.Convert.ToHexString(b) : v is double x ? x.ToString("R", Inv) : System.Convert.ToString(v, Inv);
        }
    }
}
