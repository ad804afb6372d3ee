// Stand-in for SQL Server, which these machines don't have. It listens on 127.0.0.1 and speaks as
// much of SQL Server's wire protocol (TDS 7.4) as the program's SqlClient uses, and hands every
// login and batch to PostgreSQL, which does the work.
// Usage: SqlServerStandIn [port]   (default 1433); PostgreSQL is found through PGHOST / PGPORT
// (default 127.0.0.1:5432).
using System.Net;
using System.Net.Sockets;

namespace SqlServerStandIn;

static class Program
{
    static void Main(string[] args)
    {
        int port = args.Length > 0 ? int.Parse(args[0]) : 1433;
        string pgHost = Environment.GetEnvironmentVariable("PGHOST") ?? "127.0.0.1";
        int pgPort = int.Parse(Environment.GetEnvironmentVariable("PGPORT") ?? "5432");
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, PostgreSQL at {pgHost}:{pgPort}");
        while (true)
        {
            TcpClient client = listener.AcceptTcpClient();
            var session = new TdsSession(client, pgHost, pgPort);
            new Thread(session.Run) { IsBackground = true }.Start();
        }
    }
}
