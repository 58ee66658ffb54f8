// Stand-in for Microsoft SQL Server (the eDISV3 database server): the command line, the database file
// and the TCP listener on 127.0.0.1.
//   dotnet stubs/SqlServer/bin/SqlServer.dll --port 1433 --db <sqlite file> --user edis --password <pwd>
//          --database eDISV3 --schema 003_eDISV3/db/schema.sql
using System.Net;
using System.Net.Sockets;

namespace SqlServer;

static class Program
{
    public const string ServerName = "SQLSERVER-STANDIN";

    static int Main(string[] args)
    {
        var opt = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            ["port"] = "1433", ["user"] = "edis", ["password"] = "edis", ["database"] = "eDISV3",
        };
        for (int i = 0; i + 1 < args.Length; i += 2)
        {
            if (!args[i].StartsWith("--")) { Console.Error.WriteLine($"unexpected argument: {args[i]}"); return 2; }
            opt[args[i][2..]] = args[i + 1];
        }
        if (!opt.ContainsKey("db") || !opt.ContainsKey("schema") || args.Length % 2 != 0)
        {
            Console.Error.WriteLine("usage: SqlServer --db <sqlite file> --schema <schema.sql> [--port 1433] [--user edis] [--password edis] [--database eDISV3]");
            return 2;
        }
        try { Engine.Init(opt["db"], opt["schema"]); }
        catch (Exception e) { Console.Error.WriteLine($"schema failed: {e.Message}"); return 1; }

        var login = new Login(opt["user"], opt["password"], opt["database"]);
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(opt["port"]));
        listener.Start();
        Console.WriteLine($"listening on 127.0.0.1:{opt["port"]}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            client.NoDelay = true;
            new Thread(() => new Session(client, login).Run()) { IsBackground = true }.Start();
        }
    }
}

/// <summary>The one login the server accepts.</summary>
sealed record Login(string User, string Password, string Database);
