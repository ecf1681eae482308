// Stands in for ACT!'s Microsoft SQL Server instance "ACT7" (HOST\ACT7) that AltaLin reads through System.Data.SqlClient:
// it answers SQL Browser requests (UDP 1434) with its TCP port, speaks TDS on that port (TdsSession.cs) and runs
// the SQL on SQLite, with the database file attached as "dbo". At start it runs the database script (default
// Demo/ACTDemo.sql) into a fresh SQLite file, unless --data names a file that exists.
// Start: dotnet run --project stubs/ACTDatabaseServer -- [--host 127.0.0.1] [--port 14330] [--instance ACT7]
//        [--database ACTDemo] [--script FILE.sql] [--data FILE.db] [--user NAME --password PW] [--trace]
using System.Net;
using System.Net.Sockets;
using System.Text;
using Microsoft.Data.Sqlite;

namespace ACTDatabaseServer;

sealed class Settings
{
    public string Host = "127.0.0.1", Instance = "ACT7", Database = "ACTDemo", DataFile, Script, User, Password;
    public int Port = 14330;
    public bool Trace;
}

static class Program
{
    static int Main(string[] args)
    {
        var s = new Settings { Script = Path.Combine(AppContext.BaseDirectory, "Demo", "ACTDemo.sql") };
        for (int i = 0; i < args.Length; i++)
        {
            string Next() => i + 1 < args.Length ? args[++i] : throw new ArgumentException("value missing after " + args[i]);
            switch (args[i])
            {
                case "--host": s.Host = Next(); break;
                case "--port": s.Port = int.Parse(Next()); break;
                case "--instance": s.Instance = Next(); break;
                case "--database": s.Database = Next(); break;
                case "--script": s.Script = Path.GetFullPath(Next()); break;
                case "--data": s.DataFile = Path.GetFullPath(Next()); break;
                case "--user": s.User = Next(); break;
                case "--password": s.Password = Next(); break;
                case "--trace": s.Trace = true; break;
                default: Console.Error.WriteLine("unknown argument " + args[i]); return 2;
            }
        }
        var address = IPAddress.TryParse(s.Host, out var ip) ? ip
            : Dns.GetHostAddresses(s.Host).First(a => a.AddressFamily == AddressFamily.InterNetwork);
        var listener = new TcpListener(address, s.Port);
        listener.Start();
        bool keep = s.DataFile != null && File.Exists(s.DataFile);
        s.DataFile ??= Path.Combine(Path.GetTempPath(), "ACTDatabaseServer", s.Database + ".db");
        if (!keep) CreateDatabase(s.DataFile, s.Script);
        try
        {
            var udp = new UdpClient(new IPEndPoint(address, 1434));
            new Thread(() => Browser(udp, s)) { IsBackground = true }.Start();
        }
        catch (SocketException e)
        {
            Console.Error.WriteLine($"SQL Browser (UDP {address}:1434) not started: {e.Message}; connect with \"{s.Host},{s.Port}\"");
        }
        Console.WriteLine($"ACT7 database server ready: {address}:{s.Port}, instance {s.Instance}, database {s.Database} ({s.DataFile})");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new TdsSession(client, s).Run()) { IsBackground = true }.Start();
        }
    }

    static void CreateDatabase(string file, string script)
    {
        Directory.CreateDirectory(Path.GetDirectoryName(file));
        foreach (var f in new[] { file, file + "-wal", file + "-shm" }) File.Delete(f);
        using var db = new SqliteConnection("Data Source=" + file + ";Pooling=False");
        db.Open();
        using var cmd = db.CreateCommand();
        cmd.CommandText = "PRAGMA journal_mode=WAL;" + File.ReadAllText(script);
        cmd.ExecuteNonQuery();
    }

    // SQL Browser: CLNT_UCAST_EX (3) and CLNT_UCAST_INST (4, with the instance name) get SVR_RESP (5) naming the TCP port.
    static void Browser(UdpClient udp, Settings s)
    {
        var from = new IPEndPoint(IPAddress.Any, 0);
        while (true)
        {
            var request = udp.Receive(ref from);
            if (request.Length == 0) continue;
            string name = Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd('\0');
            if (request[0] != 3 && !(request[0] == 4 && name.Equals(s.Instance, StringComparison.OrdinalIgnoreCase))) continue;
            var text = Encoding.ASCII.GetBytes($"ServerName;{Dns.GetHostName().ToUpperInvariant()};InstanceName;{s.Instance};IsClustered;No;Version;11.0.3128.0;tcp;{s.Port};;");
            var response = new byte[3 + text.Length];
            response[0] = 5;
            BitConverter.TryWriteBytes(response.AsSpan(1), (ushort)text.Length);
            text.CopyTo(response, 3);
            udp.Send(response, response.Length, from);
        }
    }
}
