// Stand-in for one SQL Server client connection: pre-login, login, SQL batches, sp_executesql RPCs,
// transaction-manager requests, the pooled-connection reset and attention.
using System.Net.Sockets;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServer;

sealed class Session(TcpClient client, Login login)
{
    const ushort SelectCmd = 0xC1, DmlCmd = 0xC3, ExecCmd = 0xE0;
    readonly NetworkStream ns = client.GetStream();
    Engine db;
    int packetSize = 4096;
    long tranId;

    public void Run()
    {
        try
        {
            while (Packets.Read(ns) is { } m)
            {
                // On a request flagged with the reset bit, this stub only rolls back an open
                // transaction, whereas SQL Server resets the whole session state (SET options,
                // temporary tables, database context) before running the request.
                if ((m.Status & 0x08) != 0 && db is { InTransaction: true }) db.End(false); // reset of a pooled connection
                switch (m.Type)
                {
                    case Packets.PreLogin: Packets.Write(ns, Packets.Reply, PreLoginReply(), packetSize); break;
                    case Packets.Login7: if (!LogIn(m.Data)) return; break;
                    case Packets.Batch when db != null:
                        {
                            var r = new TdsReader(m.Data);
                            r.SkipHeaders();
                            Send(Execute(r.Chars((m.Data.Length - r.Pos) / 2), [], false));
                            break;
                        }
                    case Packets.Rpc when db != null: Send(Rpc(m.Data)); break;
                    case Packets.Tm when db != null: Send(Transaction(m.Data)); break;
                    case Packets.Attention:
                        {
                            var w = new TokenWriter();
                            w.DoneToken(TokenWriter.Done, TokenWriter.Attn, 0, 0);
                            Send(w);
                            break;
                        }
                    default: return;
                }
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine(e); }
        finally
        {
            db?.Dispose();
            client.Close();
        }
    }

    void Send(TokenWriter w) => Packets.Write(ns, Packets.Reply, w.ToArray(), packetSize);

    /// <summary>VERSION, ENCRYPTION = not supported (so the login travels unencrypted), INSTOPT, MARS = off.</summary>
    static byte[] PreLoginReply()
    {
        (byte Token, byte[] Value)[] options = [(0, [16, 0, 0x03, 0xE8, 0, 0]), (1, [2]), (2, [0]), (4, [0])];
        var ms = new MemoryStream();
        int offset = options.Length * 5 + 1;
        foreach (var (token, value) in options)
        {
            ms.Write([token, (byte)(offset >> 8), (byte)offset, 0, (byte)value.Length]);
            offset += value.Length;
        }
        ms.WriteByte(0xFF);
        foreach (var (_, value) in options) ms.Write(value);
        return ms.ToArray();
    }

    /// <summary>LOGIN7: accepts only the configured user, password and database, as SQL Server authentication does.</summary>
    bool LogIn(byte[] d)
    {
        var r = new TdsReader(d);
        string Field(int n) => r.CharsAt(r.U16At(36 + 4 * n), r.U16At(38 + 4 * n));
        uint version = Math.Min(BitConverter.ToUInt32(d, 4), 0x74000004u);
        int requested = BitConverter.ToInt32(d, 8);
        string user = Field(1), database = Field(8);
        int at = r.U16At(44);
        var pwd = d[at..(at + 2 * r.U16At(46))].Select(b => (byte)(b ^ 0xA5)).Select(x => (byte)((x & 0x0F) << 4 | x >> 4)).ToArray();
        bool dbOk = database == "" || database.Equals(login.Database, StringComparison.OrdinalIgnoreCase);

        var w = new TokenWriter();
        if (!dbOk) w.ErrorToken(4060, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.");
        if (!dbOk || !user.Equals(login.User, StringComparison.OrdinalIgnoreCase) || System.Text.Encoding.Unicode.GetString(pwd) != login.Password)
        {
            w.ErrorToken(18456, 14, $"Login failed for user '{user}'.");
            w.DoneToken(TokenWriter.Done, TokenWriter.Error, 0, 0);
            Send(w);
            return false;
        }
        db = new Engine();
        w.EnvChange(1, login.Database, "master");
        w.Collation7();
        w.EnvChange(2, "us_english", "");
        if (requested is >= 512 and <= 32767) packetSize = requested;
        w.EnvChange(4, packetSize.ToString(), "4096");
        w.LoginAck(version);
        w.DoneToken(TokenWriter.Done, 0, 0, 0);
        Packets.Write(ns, Packets.Reply, w.ToArray(), 4096);
        return true;
    }

    /// <summary>RPC: sp_executesql (by ProcID 10 or by name) with its statement, declarations and values.</summary>
    TokenWriter Rpc(byte[] d)
    {
        var r = new TdsReader(d);
        r.SkipHeaders();
        int nameLen = r.U16();
        // Only sp_executesql runs; any other procedure, by name or by ProcID (such as sp_prepexec
        // or sp_execute), ends here with error 2812, while SQL Server runs it.
        string proc = nameLen == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "#proc") : r.Chars(nameLen);
        r.U16();
        var ps = new List<(string Name, object Value)>();
        while (!r.End)
        {
            string name = r.BVarChar();
            r.U8();
            ps.Add((name, r.Value()));
        }
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || ps.Count == 0 || ps[0].Value is not string stmt)
        {
            var w = new TokenWriter();
            w.ErrorToken(2812, 16, $"Could not find stored procedure '{proc}'.");
            w.DoneToken(TokenWriter.DoneProc, TokenWriter.Error, ExecCmd, 0);
            return w;
        }
        // The declarations parameter is skipped, so values keep the type the client sent instead
        // of being converted to their declared types as SQL Server does.
        return Execute(stmt, ps.Skip(2).ToDictionary(p => p.Name.ToLowerInvariant(), p => p.Value), true);
    }

    /// <summary>
    /// Runs a batch statement by statement. SET FMTONLY ON (as FillSchema sends it) makes the following
    /// queries answer with column metadata only, until SET FMTONLY OFF or the end of the request.
    /// The first failing statement ends the batch with an ERROR token and a DONE with the error flag.
    /// </summary>
    TokenWriter Execute(string text, Dictionary<string, object> args, bool rpc)
    {
        var w = new TokenWriter();
        byte done = rpc ? TokenWriter.DoneInProc : TokenWriter.Done;
        var stmts = Tsql.Split(text);
        bool fmtOnly = false, failed = false;
        for (int i = 0; i < stmts.Count && !failed; i++)
        {
            var s = stmts[i];
            ushort more = rpc || i < stmts.Count - 1 ? TokenWriter.More : (ushort)0;
            try
            {
                if (s[0].Is("SET") || s[0].Is("USE"))
                {
                    // SET options other than FMTONLY are accepted and ignored: SET NOCOUNT ON
                    // still leaves the row count in each DONE, where SQL Server omits it.
                    if (s.Count > 2 && s[1].Is("FMTONLY")) fmtOnly = s[2].Is("ON");
                    w.DoneToken(done, more, 0, 0);
                    continue;
                }
                var (sql, targets) = Tsql.Translate(s);
                var res = db.Run(sql, args, targets, fmtOnly);
                if (res.Columns == null)
                {
                    w.DoneToken(done, (ushort)(more | (res.Affected >= 0 ? TokenWriter.Count : 0)), DmlCmd, Math.Max(res.Affected, 0));
                    continue;
                }
                w.ColMetadata(res.Columns);
                if (!fmtOnly) foreach (var row in res.Rows) w.Row(res.Columns, row);
                w.DoneToken(done, (ushort)(more | (fmtOnly ? 0 : TokenWriter.Count)), SelectCmd, fmtOnly ? 0 : res.Rows.Count);
            }
            catch (Exception e)
            {
                var (number, message) = Describe(e);
                Console.Error.WriteLine($"error {number}: {message}\n  in: {string.Join(" ", s.Select(x => x.Text))}");
                w.ErrorToken(number, 16, message);
                w.DoneToken(done, (ushort)((rpc ? TokenWriter.More : 0) | TokenWriter.Error), 0, 0);
                failed = true;
            }
        }
        if (rpc)
        {
            w.ReturnStatus(failed ? -6 : 0);
            w.DoneToken(TokenWriter.DoneProc, failed ? TokenWriter.Error : (ushort)0, ExecCmd, 0);
        }
        else if (stmts.Count == 0) w.DoneToken(TokenWriter.Done, 0, 0, 0);
        return w;
    }

    static readonly (Regex Pattern, int Number, string Message)[] Errors =
    [
        (new(@"no such table: (?:\w+\.)?(.+)"), 208, "Invalid object name '$1'."),
        (new(@"no such column: (?:\w+\.)?(.+)"), 207, "Invalid column name '$1'."),
        (new(@"near ""(.*)"": syntax error"), 102, "Incorrect syntax near '$1'."),
        (new(@"NOT NULL constraint failed: (\w+)\.(\w+)"), 515, "Cannot insert the value NULL into column '$2', table '$1'; column does not allow nulls."),
        (new(@"UNIQUE constraint failed: (\w+)"), 2627, "Violation of UNIQUE KEY constraint. Cannot insert duplicate key in object 'dbo.$1'."),
        (new(@"duplicate column name: (.+)"), 2705, "Column names in each table must be unique. Column name '$1' is specified more than once."),
        (new(@"parameters: (@\w+)"), 137, "Must declare the scalar variable \"$1\"."),
        (new(@"(?s)^Conversion failed when converting .*"), 245, "$0"),
        (new(@"^Error converting data type .*"), 8114, "$0"),
    ];

    /// <summary>SQL Server's error number and text for an SQLite failure where one is known.</summary>
    static (int, string) Describe(Exception e)
    {
        var msg = e is SqliteException se ? Regex.Replace(se.Message, @"^SQLite Error \d+: '(.*)'\.$", "$1", RegexOptions.Singleline) : e.Message;
        foreach (var (pattern, number, text) in Errors)
            if (pattern.Match(msg) is { Success: true } m) return (number, m.Result(text));
        // A SQLite message that matches no entry comes back as error 50000 with SQLite's text,
        // where SQL Server raises its own numbered error.
        return (50000, msg);
    }

    /// <summary>Transaction-manager request: begin, commit or rollback, answered with ENVCHANGE 8, 9 or 10.</summary>
    TokenWriter Transaction(byte[] d)
    {
        var r = new TdsReader(d);
        r.SkipHeaders();
        int request = r.U16();
        var w = new TokenWriter();
        try
        {
            // Only begin (5), commit (7) and rollback (8) act; any other request, such as a
            // savepoint (9), gets a bare DONE here, while SQL Server carries it out.
            if (request == 5) Begin(w);
            else if (request is 7 or 8)
            {
                r.BVarChar();
                bool beginNew = (r.U8() & 1) != 0;
                db.End(request == 7);
                w.EnvChange((byte)(request == 7 ? 9 : 10), [], BitConverter.GetBytes(tranId));
                if (beginNew) Begin(w);
            }
            w.DoneToken(TokenWriter.Done, 0, 0, 0);
        }
        catch (Exception e)
        {
            var (number, message) = Describe(e);
            w.ErrorToken(number, 16, message);
            w.DoneToken(TokenWriter.Done, TokenWriter.Error, 0, 0);
        }
        return w;
    }

    void Begin(TokenWriter w)
    {
        db.Begin();
        w.EnvChange(8, BitConverter.GetBytes(++tranId), []);
    }
}
