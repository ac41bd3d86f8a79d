// Stand-in for Microsoft SQL Server: a TDS listener on 127.0.0.1 that keeps each database in a
// SQLite file. Usage: SqlServer --port N --data <folder> --user U --password P
using System.Net;
using System.Net.Sockets;

namespace SqlServerStandIn;

static class Program
{
    static int Main(string[] args)
    {
        var opt = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) opt[args[i].TrimStart('-')] = args[i + 1];
        if (!opt.TryGetValue("port", out var port) || !opt.TryGetValue("data", out var data) || !opt.TryGetValue("user", out var user) || !opt.TryGetValue("password", out var password))
        {
            Console.Error.WriteLine("usage: SqlServer --port N --data <folder> --user U --password P");
            return 2;
        }
        var cat = new Catalog(Path.GetFullPath(data), Path.Combine(AppContext.BaseDirectory, "seed"));
        foreach (var name in cat.Names()) cat.File(name);
        var listener = new TcpListener(IPAddress.Loopback, int.Parse(port));
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {cat.Data}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            client.NoDelay = true;
            new Thread(() => new TdsConnection(client, cat, user, password).Run()) { IsBackground = true }.Start();
        }
    }
}
