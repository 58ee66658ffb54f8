// Stand-in for SQL Server's T-SQL dialect: a token-level rewriter from the T-SQL that eDISV3 sends
// (and the shipped schema uses) to SQLite SQL. Not a parser: each rule matches a short token pattern.
using System.Text;

namespace SqlServer;

static class Tsql
{
    public enum TokenKind { Word, Str, Name, Num, Param, Op, Raw }

    public readonly record struct Tok(TokenKind Kind, string Text)
    {
        public bool Is(string s) => Kind is TokenKind.Word or TokenKind.Op && string.Equals(Text, s, StringComparison.OrdinalIgnoreCase);
        public bool IsIdent => Kind is TokenKind.Word or TokenKind.Name;
        /// <summary>The identifier without [brackets] or "quotes".</summary>
        public string Bare => Kind == TokenKind.Name ? Text[1..^1] : Text;
    }

    static Tok Word(string s) => new(TokenKind.Word, s);
    static Tok Raw(string s) => new(TokenKind.Raw, s);

    public static List<Tok> Lex(string s)
    {
        var toks = new List<Tok>();
        for (int i = 0; i < s.Length;)
        {
            char c = s[i];
            int start = i;
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && At(s, i + 1) == '-') { while (i < s.Length && s[i] != '\n') i++; continue; }
            if (c == '/' && At(s, i + 1) == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? s.Length : e + 2; continue; }
            if (c is 'N' or 'n' && At(s, i + 1) == '\'') { i++; start++; c = '\''; }
            if (c is '\'' or '[' or '"')
            {
                char close = c == '[' ? ']' : c;
                for (i++; i < s.Length; i++)
                    if (s[i] == close) { if (At(s, i + 1) == close) i++; else break; }
                i = Math.Min(i + 1, s.Length);
                toks.Add(new(c == '\'' ? TokenKind.Str : TokenKind.Name, s[start..i]));
            }
            else if (c == '@' || char.IsLetter(c) || c is '_' or '#')
            {
                for (i++; i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] is '_' or '#' or '$' or '@'); i++) { }
                toks.Add(new(c == '@' ? TokenKind.Param : TokenKind.Word, s[start..i]));
            }
            else if (char.IsDigit(c) || c == '.' && char.IsDigit(At(s, i + 1)))
            {
                for (i++; i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '.'); i++) { }
                toks.Add(new(TokenKind.Num, s[start..i]));
            }
            else
            {
                // Only <=, >=, <> and != are joined into one token; T-SQL's !< and !> and compound
                // assignments such as += come out as two Op tokens.
                i += At(s, i + 1) is '=' or '>' && c is '<' or '>' or '!' ? 2 : 1;
                toks.Add(new(TokenKind.Op, s[start..i]));
            }
        }
        return toks;
    }

    static char At(string s, int i) => i < s.Length ? s[i] : '\0';

    static readonly HashSet<string> SetOptions = new(StringComparer.OrdinalIgnoreCase)
    {
        "FMTONLY", "NO_BROWSETABLE", "NOCOUNT", "TEXTSIZE", "TRANSACTION", "ANSI_NULLS", "ANSI_WARNINGS", "ANSI_PADDING",
        "ARITHABORT", "QUOTED_IDENTIFIER", "CONCAT_NULL_YIELDS_NULL", "XACT_ABORT", "IMPLICIT_TRANSACTIONS", "DATEFORMAT",
        "LANGUAGE", "LOCK_TIMEOUT", "DEADLOCK_PRIORITY", "ANSI_NULL_DFLT_ON", "CURSOR_CLOSE_ON_COMMIT", "DATEFIRST", "ROWCOUNT",
    };

    /// <summary>Splits a batch at top-level ';' and before a SET option that follows a statement without one.</summary>
    public static List<List<Tok>> Split(string batch)
    {
        var all = Lex(batch);
        var stmts = new List<List<Tok>>();
        var cur = new List<Tok>();
        int depth = 0;
        for (int i = 0; i < all.Count; i++)
        {
            var t = all[i];
            depth += t.Is("(") ? 1 : t.Is(")") ? -1 : 0;
            bool setStart = t.Is("SET") && i + 1 < all.Count && SetOptions.Contains(all[i + 1].Text);
            // Statements are separated only at ';' and before a known SET option, while SQL Server
            // also ends a statement that has no semicolon, so two such statements stay one here.
            if (depth == 0 && (t.Is(";") || setStart) && cur.Count > 0) { stmts.Add(cur); cur = []; }
            if (!t.Is(";")) cur.Add(t);
        }
        if (cur.Count > 0) stmts.Add(cur);
        return stmts;
    }

    /// <summary>
    /// Rewrites one statement for SQLite. Also returns, for each parameter compared with or stored into a
    /// named column, that column's name, so the engine can convert the value as SQL Server would.
    /// </summary>
    public static (string Sql, Dictionary<string, string> Targets) Translate(List<Tok> stmt)
    {
        var t = new List<Tok>(stmt);
        var targets = Targets(t);
        string limit = null;
        for (int i = 0; i < t.Count; i++)
        {
            var k = t[i];
            if (k.Kind == TokenKind.Param) t[i] = new(TokenKind.Param, k.Text.ToLowerInvariant());
            else if (k.Bare.Equals("dbo", StringComparison.OrdinalIgnoreCase) && Is(t, i + 1, ".")) { t.RemoveRange(i, 2); i--; }
            else if (k.Is("ISNULL") && Is(t, i + 1, "(")) t[i] = Word("IFNULL");
            else if (k.Is("GETDATE") && Is(t, i + 1, "(") && Is(t, i + 2, ")"))
            {
                // This yields local time as text with milliseconds, whereas SQL Server's GETDATE
                // returns a datetime value rounded to 1/300 of a second.
                t[i] = Raw("strftime('%Y-%m-%d %H:%M:%f','now','localtime')");
                t.RemoveRange(i + 1, 2);
            }
            else if (k.Is("CONVERT") && Is(t, i + 1, "("))
            {
                // CONVERT(VARCHAR(10), x, 120) -> tconvert('VARCHAR(10)', x, 120)
                int comma = i + 2;
                while (comma < t.Count && !t[comma].Is(",")) comma = t[comma].Is("(") ? Close(t, comma) + 1 : comma + 1;
                var type = string.Concat(t.GetRange(i + 2, comma - i - 2).Select(x => x.Text));
                t.RemoveRange(i + 2, comma - i - 2);
                t.Insert(i + 2, new(TokenKind.Str, "'" + type + "'"));
                t[i] = Word("tconvert");
            }
            else if (k.Is("TOP") && i > 0 && t[i - 1].Is("SELECT") && limit == null)
            {
                // SELECT TOP n ... -> SELECT ... LIMIT n (TOP only ever heads the outer query)
                bool paren = Is(t, i + 1, "(");
                // TOP n PERCENT and WITH TIES, which SQL Server accepts, are not rewritten.
                limit = t[i + (paren ? 2 : 1)].Text;
                t.RemoveRange(i, paren ? 4 : 2);
                i--;
            }
            else if (k.Is("AS") && i + 1 < t.Count && t[i + 1].Kind == TokenKind.Str)
                t[i + 1] = new(TokenKind.Name, "\"" + t[i + 1].Text[1..^1].Replace("''", "'").Replace("\"", "\"\"") + "\"");
        }
        if (t.Count > 0 && t[0].Is("("))
        {
            // (SELECT ... UNION SELECT ...) ORDER BY c.model, a.partno -> SELECT * FROM (...) ORDER BY model, partno
            int close = Close(t, 0);
            if (Is(t, close + 1, "ORDER"))
            {
                for (int j = close + 2; j + 2 < t.Count; j++)
                    if (t[j].IsIdent && t[j + 1].Is(".")) t.RemoveRange(j, 2);
                t.InsertRange(0, [Word("SELECT"), new(TokenKind.Op, "*"), Word("FROM")]);
            }
        }
        if (Is(t, 0, "CREATE") && Is(t, 1, "TABLE")) CreateTable(t);
        else if (Is(t, 0, "ALTER") && Is(t, 1, "TABLE") && Is(t, 3, "ADD") && !Is(t, 4, "CONSTRAINT"))
        {
            // All tokens after ADD go into one column definition, whereas T-SQL lets ALTER TABLE
            // ADD list several comma-separated columns.
            var def = ColumnDef(t.GetRange(Is(t, 4, "COLUMN") ? 5 : 4, t.Count - (Is(t, 4, "COLUMN") ? 5 : 4)));
            t.RemoveRange(4, t.Count - 4);
            t.Add(Word("COLUMN"));
            t.AddRange(def);
        }
        var sql = new StringBuilder(string.Join(" ", t.Select(x => x.Text)));
        if (limit != null) sql.Append(" LIMIT ").Append(limit);
        return (sql.ToString(), targets);
    }

    static bool Is(List<Tok> t, int i, string s) => i >= 0 && i < t.Count && t[i].Is(s);

    /// <summary>Index of the ')' that closes the '(' at open.</summary>
    static int Close(List<Tok> t, int open)
    {
        int depth = 0;
        for (int i = open; i < t.Count; i++)
            if (t[i].Is("(")) depth++;
            else if (t[i].Is(")") && --depth == 0) return i;
        return t.Count - 1;
    }

    /// <summary>The comma-separated items between from and to (exclusive), split at depth 0.</summary>
    static List<List<Tok>> Items(List<Tok> t, int from, int to)
    {
        var items = new List<List<Tok>> { new() };
        for (int i = from; i < to; i++)
        {
            if (t[i].Is(",")) { items.Add([]); continue; }
            int end = t[i].Is("(") ? Close(t, i) : i;
            items[^1].AddRange(t.GetRange(i, end - i + 1));
            i = end;
        }
        return items;
    }

    static readonly HashSet<string> Comparisons = ["=", "<>", "!=", "<", ">", "<=", ">="];

    /// <summary>
    /// Parameter → column for "col op @p", "@p op col", "col BETWEEN @a AND @b"; → table.column for a value that
    /// INSERT (cols) VALUES (...) or UPDATE ... SET col = ... stores, where a text literal into a numeric
    /// column becomes the number SQL Server converts it to (or raises its conversion error).
    /// </summary>
    static Dictionary<string, string> Targets(List<Tok> t)
    {
        var map = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].Kind != TokenKind.Param) continue;
            Tok? col = null;
            if (i >= 2 && Comparisons.Contains(t[i - 1].Text) && t[i - 2].IsIdent) col = t[i - 2];
            else if (i + 2 < t.Count && Comparisons.Contains(t[i + 1].Text) && t[i + 2].IsIdent)
                col = Is(t, i + 3, ".") && i + 4 < t.Count ? t[i + 4] : t[i + 2];
            else if (i >= 2 && t[i - 1].Is("BETWEEN") && t[i - 2].IsIdent) col = t[i - 2];
            else if (i >= 4 && t[i - 1].Is("AND") && t[i - 3].Is("BETWEEN") && t[i - 4].IsIdent) col = t[i - 4];
            if (col != null) map[t[i].Text] = col.Value.Bare;
        }
        int values = t.FindIndex(x => x.Is("VALUES")), open = t.FindIndex(x => x.Is("(")), set = t.FindIndex(x => x.Is("SET"));
        var stored = new List<(int At, string Column)>();
        if (Is(t, 0, "INSERT") && open >= 0 && open < values && Is(t, values + 1, "("))
        {
            var cols = Items(t, open + 1, Close(t, open));
            for (int i = values + 2, n = 0; i < Close(t, values + 1); i = t[i].Is("(") ? Close(t, i) + 1 : i + 1)
                if (t[i].Is(",")) n++;
                else if ((t[i - 1].Is("(") || t[i - 1].Is(",")) && (t[i + 1].Is(",") || t[i + 1].Is(")")) && n < cols.Count && cols[n] is [var c])
                    stored.Add((i, t[open - 1].Bare + "." + c.Bare));
        }
        if (Is(t, 0, "UPDATE") && set > 0)
            for (int i = set + 1; i + 2 < t.Count && !t[i].Is("WHERE"); i = t[i].Is("(") ? Close(t, i) + 1 : i + 1)
                if ((t[i - 1].Is("SET") || t[i - 1].Is(",")) && t[i].IsIdent && t[i + 1].Is("=") && (i + 3 == t.Count || t[i + 3].Is(",") || t[i + 3].Is("WHERE")))
                    stored.Add((i + 2, t[set - 1].Bare + "." + t[i].Bare));
        foreach (var (at, column) in stored)
            if (t[at].Kind == TokenKind.Param) map[t[at].Text] = column;
            else if (t[at].Kind == TokenKind.Str && Engine.Numeric(t[at].Text[1..^1].Replace("''", "'"), column, "varchar") is { } n)
                t[at] = new(TokenKind.Num, Convert.ToString(n, System.Globalization.CultureInfo.InvariantCulture));
        return map;
    }

    /// <summary>CREATE TABLE: each column definition through ColumnDef; table constraints as they are.</summary>
    static void CreateTable(List<Tok> t)
    {
        int open = t.FindIndex(x => x.Is("(")), close = Close(t, open);
        var body = new List<Tok>();
        foreach (var def in Items(t, open + 1, close))
        {
            if (body.Count > 0) body.Add(new(TokenKind.Op, ","));
            bool constraint = def[0].Kind == TokenKind.Word && def[0].Text.ToUpperInvariant() is "CONSTRAINT" or "PRIMARY" or "UNIQUE" or "FOREIGN" or "CHECK";
            body.AddRange(constraint ? def : ColumnDef(def));
        }
        t.RemoveRange(open + 1, close - open - 1);
        t.InsertRange(open + 1, body);
    }

    /// <summary>
    /// name TYPE[(n)] [IDENTITY(1,1)] [constraints]: (MAX) is dropped, an identity becomes an INTEGER
    /// PRIMARY KEY AUTOINCREMENT, a DEFAULT function call gets the parentheses SQLite needs, and text and
    /// datetime columns get the CI and DT collations.
    /// </summary>
    static List<Tok> ColumnDef(List<Tok> d)
    {
        var type = d[1].Text;
        int i = 2;
        if (Is(d, 2, "("))
        {
            int c = Close(d, 2);
            if (!d.GetRange(3, c - 3).Any(x => x.Is("MAX"))) type += string.Concat(d.GetRange(2, c - 1).Select(x => x.Text));
            i = c + 1;
        }
        bool identity = false;
        var rest = new List<Tok>();
        for (; i < d.Count; i++)
        {
            // The seed and increment inside IDENTITY(...) are skipped, so numbering follows
            // SQLite's AUTOINCREMENT, starting at 1 and counting by 1 whatever they are, unlike
            // SQL Server.
            if (d[i].Is("IDENTITY")) { identity = true; if (Is(d, i + 1, "(")) i = Close(d, i + 1); continue; }
            rest.Add(d[i]);
            if (d[i].Is("KEY") && identity) rest.Add(Word("AUTOINCREMENT"));
            if (d[i].Is("DEFAULT") && i + 1 < d.Count && (d[i + 1].Kind == TokenKind.Raw || d[i + 1].Kind == TokenKind.Word && Is(d, i + 2, "(")))
            {
                int end = d[i + 1].Kind == TokenKind.Raw ? i + 1 : Close(d, i + 2);
                rest.Add(Raw("(" + string.Join(" ", d.GetRange(i + 1, end - i).Select(x => x.Text)) + ")"));
                i = end;
            }
        }
        var kind = Engine.KindOf(type);
        var def = new List<Tok> { d[0], Raw(identity ? "INTEGER" : type) };
        def.AddRange(rest);
        if (kind == Kind.Text) def.Add(Raw("COLLATE CI"));
        if (kind == Kind.Date) def.Add(Raw("COLLATE DT"));
        return def;
    }
}
